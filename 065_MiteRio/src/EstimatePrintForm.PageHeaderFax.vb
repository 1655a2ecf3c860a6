' Fills estimate report pages by writing DataRow values into named placeholder cells of an Excel
' template through the XlsxReport1 control, and builds fax cover pages. MakeNewPage writes the
' header block of one page for a given page number, ending the previous page first. PrintData_FAX
' opens the template and writes either one fax page per print row or a single page for one
' estimate. It reports progress through a cancellable progress form and, whatever the outcome,
' tries to end the page and the report in its Finally block. AddToTotalByZeirit keeps
' m_TotalByZeirit as one running total per pair of tax rate and tax category code. Report control
' errors are handed to a shared handler.
Imports MiteRio.MDL_DL01_Main
Imports MiteRio.Com06
Imports MiteRio.FKDef
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports System.IO

Partial Public Class EstimatePrintForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "変数定義"

    'On_Mitsumori用

#End Region

#Region "印刷"
    ''' <summary>
    ''' Writes the header placeholders of one page from PI_dr. Page numbering starts at 1, and for
    ''' every later number the page left open by the previous call is ended before the next one
    ''' starts, so calls must come in page order with one open page at a time. The returned value
    ''' stays the False set on entry.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        MakeNewPage = False

        With Me.XlsxReport1
            'Pageの終了設定 
            If PI_PageNo <> 1 Then
                .Page.End()
            End If
            Dim SheetName As String
            ' The document name "見積書_控" selects a template sheet of the same name; any other
            ' document uses the shared sheet named by C_XLS_SHEET_NM_COMMON.
            If m_nowDocNm = "見積書_控" Then
                SheetName = "見積書_控"
            Else
                SheetName = C_XLS_SHEET_NM_COMMON
            End If
            'Pageの開始設定
            .Page.Start(SheetName, "1")
            'Page.Repeat(開始行, 繰り返し行数)ﾍｯﾀﾞｰ部印字
            .Page.Repeat(1, C_DSN_PAGEROW)

            ' Each "**" name is a placeholder cell in the template sheet. The page number gets a
            ' "Page. " prefix, so page 3 shows as "Page. 3".
            .Cell("**ページ番号").Value = "Page. " & PI_PageNo     'ページ番号のセットがある場合
            .Cell("**見積No").Value = "見積No. " & PI_dr("MIT_NO").ToString
            .Cell("**御見積日").Value = ToYMDFormat(PI_dr("DEN_YMD"), FORMAT_DATE_TYPE.JP_YMD)

            '得意先項目
            .Cell("**得意先_郵便番号").Value = CStr(PI_dr("TOKSK_POST_NO")).Trim                                     'T得意先マスタ
            ' CStr on each column expects a non-null value; a DBNull in any of these columns
            ' throws InvalidCastException, which this method does not catch.
            .Cell("**得意先_住所１").Value = CStr(PI_dr("TOKSK_ADR1")).Trim                                          'T得意先マスタ
            .Cell("**得意先_住所２").Value = CStr(PI_dr("TOKSK_ADR2")).Trim                                          'T得意先マスタ
            .Cell("**得意先_名称１").Value = CStr(PI_dr("TOKSK_NM1")).Trim                                           'T得意先マスタ
            .Cell("**得意先_名称２").Value = CStr(PI_dr("TOKSK_NM2")).Trim                                           'T得意先マスタ
            ' The honorific goes after the last non-blank name line. With NM1 "A商事", NM2 blank and
            ' KEISYO_NM "御中", line one becomes "A商事 御中". With NM2 "B支店", line one is "A商事" and
            ' line two is "B支店 御中".
            If CStr(PI_dr("TOKSK_NM2")).Trim = "" Then
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_１段目＋敬称"に編集したT得意先マスタ.得意先名称１と敬称名称をセット
            Else
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim                        'テンプレートの"**得意先_名称_１段目＋敬称"にT得意先マスタ.得意先名称１をセット
                .Cell("**得意先_名称_２段目＋敬称").Value = CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_２段目＋敬称"に編集したT得意先マスタ.得意先名称２と敬称名称をセット
            End If
            ' The upload customer fields are filled only while the code is empty, so they keep the
            ' values of the first row seen in that state; later pages do not overwrite them.
            If m_WRUploadTorihikiskCd = "" Then
                m_WRUploadTorihikiskCd = CStr(PI_dr("TOKSK_CD")).Trim
                m_WRUploadTorihikiskNm1 = CStr(PI_dr("TOKSK_NM1")).Trim
                m_WRUploadTorihikiskNm2 = CStr(PI_dr("TOKSK_NM2")).Trim
            End If
            ' The code is wrapped in parentheses with spaces, so code 123 prints as "( 123 )".
            .Cell("**得意先_コード").Value = "( " & CStr(PI_dr("TOKSK_CD")).Trim & " )"   'T得意先マスタ.得意先コードを(    )でくくって
            .Cell("**得意先_電話番号").Value = CStr(PI_dr("TOKSK_TELNO")).Trim           'T得意先マスタ
            .Cell("**得意先_FAX番号").Value = CStr(PI_dr("TOKSK_FAXNO")).Trim            'T得意先マスタ

            'ﾍｯﾀﾞｰ項目
            '納入先コード
            .Cell("**納入先_コード").Value = "( " & CStr(PI_dr("NOUNYU_CD")).Trim & " )"

            '納入先番地等
            .Cell("**納入先_名称１").Value = CStr(PI_dr("NOUNYU_NM1")).Trim
            .Cell("**納入先_名称２").Value = CStr(PI_dr("NOUNYU_NM2")).Trim
            .Cell("**納入先_敬称").Value = CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim
            .Cell("**納入先備考").Value = CStr(PI_dr("NOUNYU_BIKOU")).Trim

            ' Uses the same honorific placement rule as the customer name, applied to the delivery
            ' destination's name lines and honorific.
            If CStr(PI_dr("NOUNYU_NM2")).Trim = "" Then
                .Cell("**納入先_名称_１段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM1")).Trim & " " & CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim    'テンプレートの"**納入先_名称_１段目＋敬称"に編集した納入先名称と敬称をセット
            Else
                .Cell("**納入先_名称_１段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM1")).Trim
                .Cell("**納入先_名称_２段目＋敬称").Value = CStr(PI_dr("NOUNYU_NM2")).Trim & " " & CStr(PI_dr("NOUNYU_KEISYO_NM")).Trim
            End If
            .Cell("**納入先_郵便番号").Value = CStr(PI_dr("POST_NO")).Trim       '郵便番号
            .Cell("**納入先_住所１").Value = CStr(PI_dr("ADR1")).Trim  '住所１
            .Cell("**納入先_住所２").Value = CStr(PI_dr("ADR2")).Trim  '住所２
            .Cell("**納入先_TEL").Value = CStr(PI_dr("TELNO")).Trim   '電話番号

            '自社名
            .Cell("**自社名").Value = CStr(PI_dr("KAISYA_NM"))

            '印字文字
            .Cell("**印字文字１").Value = CStr(PI_dr("PRINT_MOJI1"))
            .Cell("**印字文字２").Value = CStr(PI_dr("PRINT_MOJI2"))
            .Cell("**印字文字３").Value = CStr(PI_dr("PRINT_MOJI3"))

            'インボイス対応
            If m_Joken.injiTaxInvoiceNo = True Then
                ' The registration number is printed only when the print conditions ask for it;
                ' otherwise the placeholder is left as the template has it.
                .Cell("**自社_登録番号").Value = "登録番号：" & CStr(PI_dr("TAXINVOICE_NO"))  '登録番号(1000)
            Else
                'しない場合は何も設定しない
            End If

            '自社_事業所名
            If CStr(PI_dr("JIGYOU_NM")).Trim = "" Then
            Else
                ' The office name is bracketed only when it is non-blank, so an empty name never
                ' prints as "[  ]".
                .Cell("**担当者_事業所名").Value = "[ " & CStr(PI_dr("JIGYOU_NM")) & " ]"    'T自社担当者.事業所名
            End If

            '自社_担当者名
            .Cell("**自社_担当者名").Value = CStr(PI_dr("TAN_NM"))    'T自社担当者.担当者名


            ' The delivery date is formatted with its weekday, and the delivery time text is
            ' appended directly with no separator. A blank date leaves the cell untouched even
            ' when a time exists.
            If CStr(PI_dr("HAIT_YMD")).Trim = "" Then
            Else
                .Cell("**配達日時").Value = ToYMDFormat(PI_dr("HAIT_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr("HAIT_TIME"))
            End If

            '使用日
            If CStr(PI_dr("START_YMD")).Trim = "" Then
            Else
                ' Without an end date only the start date prints. With one, both dates are joined
                ' by " ～ ", giving "start ～ end" in the same weekday format.
                If CStr(PI_dr("KIKAN_END_YMD")).Trim = "" Then
                    .Cell("**使用日").Value = ToYMDFormat(PI_dr("START_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                Else
                    .Cell("**使用日").Value = ToYMDFormat(PI_dr("START_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & " ～ " & ToYMDFormat(PI_dr("KIKAN_END_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                End If
            End If


            If CStr(PI_dr("END_YMD")).Trim = "" Then
            Else
                ' The collection date follows the delivery pattern, with the return time appended.
                .Cell("**回収日時").Value = ToYMDFormat(PI_dr("END_YMD"), FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr("HENK_TIME"))
            End If

            .Cell("**ヘッダ期間").Value = CStr(PI_dr("KIKAN"))

            .Cell("**配送区分").Value = CStr(PI_dr("HAI_NM"))

            .Cell("**返却区分").Value = CStr(PI_dr("HEN_NM"))

            Dim GenkakeFl As genmGenKakeFl
            ' GENKAKE_FL is converted implicitly to the enum. Only the Cash value prints "現金";
            ' every other value prints "掛売".
            GenkakeFl = PI_dr("GENKAKE_FL")
            If GenkakeFl = genmGenKakeFl.Cash Then
                .Cell("**現掛区分").Value = "現金"
            Else
                .Cell("**現掛区分").Value = "掛売"
            End If


            .Cell("**使用日程").Value = CStr(PI_dr("SIYO_NITTEI"))
            .Cell("**納品条件").Value = CStr(PI_dr("HAIT_JOKEN"))
            .Cell("**返却条件").Value = CStr(PI_dr("HENK_JOKEN"))
            .Cell("**取引方法").Value = CStr(PI_dr("TORIHIKI_HOU"))
            .Cell("**支払方法").Value = CStr(PI_dr("SIHARAI_NM"))
            .Cell("**使用目的").Value = CStr(PI_dr("MOKUTEKI_NM"))
            .Cell("**有効期限").Value = CStr(PI_dr("YUKO_KIGEN")).Trim


            .Cell("**ご担当者名").Value = CStr(PI_dr("GOTANTOU"))
            ' The contact name is followed by the honorific 様, so an empty contact still prints "
            ' 様".
            .Cell("**ご担当者名＋様").Value = CStr(PI_dr("GOTANTOU")) & " 様"


            'ヘッダー項目
            .Cell("**件名").Value = CStr(PI_dr("KENMEI")).Trim 'T見積ヘッダー.件名
            ' The guidance text comes from the print conditions rather than the row, so it is the
            ' same on every page.
            .Cell("**案内文").Value = m_Joken.Annai
            ' The combined field joins both remarks with a space, so when both are blank it
            ' becomes a single space.
            .Cell("**摘要１＋２").Value = CStr(PI_dr("TEKI_NM1")).Trim & " " & CStr(PI_dr("TEKI_NM2")).Trim 'テンプレート"**摘要１＋２"に編集した摘要をセット
            .Cell("**摘要１").Value = CStr(PI_dr("TEKI_NM1")).Trim  'テンプレート"**摘要１"にT見積ヘッダー.摘要１をセット
            .Cell("**摘要２").Value = CStr(PI_dr("TEKI_NM2")).Trim  'テンプレート"**摘要２"にT見積ヘッダー.摘要２をセット


            .Cell("**先方注文NO").Value = CStr(PI_dr("TOKSK_TNO")).Trim            'T見積ヘッダー
            ' The title of the spec/model column comes from a shared setting rather than from the
            ' row.
            .Cell("**明細ヘッダ_規格型番").Value = FK01.gstrKIKAKU_TITLE

        End With

        Return MakeNewPage

    End Function

    ''' <summary>
    ''' データ出力処理
    ''' </summary>
    Protected Function PrintData_FAX(ByRef PO_ErrMsg As String) As Integer
        ' The result is -255 for a cancel and for any exception; only a run that reaches the end
        ' of the Try block returns 0. On an exception, PO_ErrMsg holds the exception message plus
        ' the class and method name.
        Dim IntRet As Integer = -255
        Try

            ' Cleared first so that a message from an earlier call is not handed back.
            PO_ErrMsg = ""

            '画面インスタンス生成
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})

            ' When m_sokuden is False, every row of m_dtPrintOn gets its own fax page. Otherwise a
            ' single page is built for the one estimate identified by m_Joken.MDataNo.
            If m_sokuden = False Then
                'データ出力
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

                ' The template path is the shared template directory joined with
                ' m_ExcelTemplateNm. The report is started in create mode under the current
                ' document name and set to file output before any page is written.
                With Me.XlsxReport1
                    '帳票名称
                    .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    'VBReportの初期化と起動
                    .Report.Start(ReportMode.Create, m_nowDocNm)
                    'ファイルに出力してからオープン
                    .Report.File()

                    'ソート順により得意先コード、伝票年月日、データNoにてソート
                    Dim foundRows() As DataRow
                    ' DataTable.Select with an empty filter returns all rows in the given order.
                    ' Dates and data numbers sort descending, so the newest estimate comes first;
                    ' with SortTokskCd, rows are first grouped by customer code in ascending
                    ' order.
                    If m_Joken.SortTokskCd = True Then
                        'ソート順：取引先コード、伝票日付、データ№
                        foundRows = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")
                    Else
                        'ソート順：伝票日付、データ№
                        foundRows = m_dtPrintOn.Select("", "DEN_YMD DESC, MDATA_NO DESC ")
                    End If
                    ' Each sorted row becomes one page on the fax sheet, with the header rows
                    ' repeated from row 1. An empty table starts no page at all.
                    For intLoop As Integer = 0 To foundRows.Length - 1

                        'ページの開始設定
                        .Page.Start(C_XLS_SHEET_NM_FAX, "1")
                        'Page.Repeat(開始行, 繰り返し行数)
                        .Page.Repeat(1, C_DSN_PAGEROW_FAX)

                        ' The creation date is the current time formatted with the invariant
                        ' culture and the literal characters 年, 月 and 日, so month and day are
                        ' zero-padded.
                        .Cell("**作成日").Value = Now.ToString("yyyy年MM月dd日", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        .Cell("**見積No").Value = "見積No. " & foundRows(intLoop)("MIT_NO").ToString
                        .Cell("**得意先_郵便番号").Value = CStr(foundRows(intLoop)("TOKSK_POST_NO")).Trim                                     'T得意先マスタ
                        .Cell("**得意先_住所１").Value = CStr(foundRows(intLoop)("TOKSK_ADR1")).Trim                                          'T得意先マスタ
                        .Cell("**得意先_住所２").Value = CStr(foundRows(intLoop)("TOKSK_ADR2")).Trim                                          'T得意先マスタ
                        .Cell("**得意先_名称１").Value = CStr(foundRows(intLoop)("TOKSK_NM1")).Trim                                           'T得意先マスタ
                        .Cell("**得意先_名称２").Value = CStr(foundRows(intLoop)("TOKSK_NM2")).Trim                                           'T得意先マスタ
                        ' Applies the same honorific placement rule as the page header: the
                        ' honorific follows the last non-blank name line.
                        If CStr(foundRows(intLoop)("TOKSK_NM2")).Trim = "" Then
                            .Cell("**得意先_名称_１段目＋敬称").Value = CStr(foundRows(intLoop)("TOKSK_NM1")).Trim & " " & CStr(foundRows(intLoop)("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_１段目＋敬称"に編集したT得意先マスタ.得意先名称１と敬称名称をセット
                        Else
                            .Cell("**得意先_名称_１段目＋敬称").Value = CStr(foundRows(intLoop)("TOKSK_NM1")).Trim                        'テンプレートの"**得意先_名称_１段目＋敬称"にT得意先マスタ.得意先名称１をセット
                            .Cell("**得意先_名称_２段目＋敬称").Value = CStr(foundRows(intLoop)("TOKSK_NM2")).Trim & " " & CStr(foundRows(intLoop)("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_２段目＋敬称"に編集したT得意先マスタ.得意先名称２と敬称名称をセット
                        End If
                        .Cell("**得意先_コード").Value = "( " & CStr(foundRows(intLoop)("TOKSK_CD")).Trim & " )"   'T得意先マスタ.得意先コードを(    )でくくって
                        .Cell("**得意先_電話番号").Value = CStr(foundRows(intLoop)("TOKSK_TELNO")).Trim           'T得意先マスタ
                        .Cell("**得意先_FAX番号").Value = CStr(foundRows(intLoop)("TOKSK_FAXNO")).Trim            'T得意先マスタ

                        .Cell("**ご担当者名").Value = CStr(foundRows(intLoop)("GOTANTOU"))
                        .Cell("**ご担当者名＋様").Value = CStr(foundRows(intLoop)("GOTANTOU")) & " 様"

                        .Cell("**自社名").Value = CStr(foundRows(intLoop)("KAISYA_NM"))
                        .Cell("**印字文字１").Value = CStr(foundRows(intLoop)("PRINT_MOJI1"))
                        .Cell("**印字文字２").Value = CStr(foundRows(intLoop)("PRINT_MOJI2"))
                        .Cell("**印字文字３").Value = CStr(foundRows(intLoop)("PRINT_MOJI3"))
                        ' Unlike the page header, the office name is written as is here: no
                        ' brackets, and written even when blank.
                        .Cell("**担当者_事業所名").Value = CStr(foundRows(intLoop)("JIGYOU_NM"))
                        .Cell("**自社_担当者名").Value = CStr(foundRows(intLoop)("TAN_NM"))
                        .Cell("**件名").Value = CStr(foundRows(intLoop)("KENMEI"))

                        ' DoEvents lets the progress form process a pending cancel click. On
                        ' cancel, the method returns -255 before ending this page, leaving the
                        ' Finally block to end the page and the report.
                        If Not m_frmSyori Is Nothing Then
                            m_frmSyori.CountUp(0)
                            Application.DoEvents()
                            If m_frmSyori.CancelClicked = True Then
                                PO_ErrMsg = "処理を中止しました。"
                                Return IntRet
                            End If
                        End If
                        ' Ending each page inside the loop lets the next iteration's Page.Start
                        ' begin a fresh page.
                        .Page.End()
                    Next intLoop
                    'vbRp.Report.End()をしても、RptControlを開放しないとテンプレートオープンされたままになる
                    .Report.End()
                End With

            Else
                ' Single-estimate mode counts just one step on the progress bar.
                m_frmSyori.SetBarValue(1, 0, 0)

                With Me.XlsxReport1
                    '帳票名称
                    .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    'VBReportの初期化と起動
                    .Report.Start(ReportMode.Create, m_nowDocNm)
                    'ファイルに出力してからオープン
                    .Report.File()

                    Dim foundMeisai() As DataRow
                    ' Takes the detail rows for the requested data number in line order. Only the
                    ' first row is read, since it carries the header columns. If no row matches,
                    ' foundMeisai(0) throws, and the Catch block turns that into the error message
                    ' with -255.
                    foundMeisai = m_dtMeisai.Select("MDATA_NO =" & CInt(m_Joken.MDataNo), "LINE_NO ASC")

                    'ページの開始設定
                    .Page.Start(C_XLS_SHEET_NM_FAX, "1")
                    'Page.Repeat(開始行, 繰り返し行数)
                    .Page.Repeat(1, C_DSN_PAGEROW_FAX)

                    .Cell("**作成日").Value = Now.ToString("yyyy年MM月dd日", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    .Cell("**見積No").Value = "見積No. " & foundMeisai(0)("MIT_NO").ToString
                    .Cell("**得意先_郵便番号").Value = CStr(foundMeisai(0)("TOKSK_POST_NO")).Trim                                     'T得意先マスタ
                    .Cell("**得意先_住所１").Value = CStr(foundMeisai(0)("TOKSK_ADR1")).Trim                                          'T得意先マスタ
                    .Cell("**得意先_住所２").Value = CStr(foundMeisai(0)("TOKSK_ADR2")).Trim                                          'T得意先マスタ
                    .Cell("**得意先_名称１").Value = CStr(foundMeisai(0)("TOKSK_NM1")).Trim                                           'T得意先マスタ
                    .Cell("**得意先_名称２").Value = CStr(foundMeisai(0)("TOKSK_NM2")).Trim                                           'T得意先マスタ
                    If CStr(foundMeisai(0)("TOKSK_NM2")).Trim = "" Then
                        .Cell("**得意先_名称_１段目＋敬称").Value = CStr(foundMeisai(0)("TOKSK_NM1")).Trim & " " & CStr(foundMeisai(0)("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_１段目＋敬称"に編集したT得意先マスタ.得意先名称１と敬称名称をセット
                    Else
                        .Cell("**得意先_名称_１段目＋敬称").Value = CStr(foundMeisai(0)("TOKSK_NM1")).Trim                        'テンプレートの"**得意先_名称_１段目＋敬称"にT得意先マスタ.得意先名称１をセット
                        .Cell("**得意先_名称_２段目＋敬称").Value = CStr(foundMeisai(0)("TOKSK_NM2")).Trim & " " & CStr(foundMeisai(0)("KEISYO_NM")).Trim        'テンプレートの"**得意先_名称_２段目＋敬称"に編集したT得意先マスタ.得意先名称２と敬称名称をセット
                    End If
                    .Cell("**得意先_コード").Value = "( " & CStr(foundMeisai(0)("TOKSK_CD")).Trim & " )"   'T得意先マスタ.得意先コードを(    )でくくって
                    .Cell("**得意先_電話番号").Value = CStr(foundMeisai(0)("TOKSK_TELNO")).Trim           'T得意先マスタ
                    .Cell("**得意先_FAX番号").Value = CStr(foundMeisai(0)("TOKSK_FAXNO")).Trim            'T得意先マスタ

                    .Cell("**ご担当者名").Value = CStr(foundMeisai(0)("GOTANTOU"))
                    .Cell("**ご担当者名＋様").Value = CStr(foundMeisai(0)("GOTANTOU")) & " 様"

                    .Cell("**自社名").Value = CStr(foundMeisai(0)("KAISYA_NM"))
                    .Cell("**印字文字１").Value = CStr(foundMeisai(0)("PRINT_MOJI1"))
                    .Cell("**印字文字２").Value = CStr(foundMeisai(0)("PRINT_MOJI2"))
                    .Cell("**印字文字３").Value = CStr(foundMeisai(0)("PRINT_MOJI3"))
                    .Cell("**担当者_事業所名").Value = CStr(foundMeisai(0)("JIGYOU_NM"))
                    .Cell("**自社_担当者名").Value = CStr(foundMeisai(0)("TAN_NM"))
                    .Cell("**件名").Value = CStr(foundMeisai(0)("KENMEI"))

                    ' Applies the same cancel check as the loop: a cancel returns -255 before this
                    ' page is ended, and Finally ends it.
                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Return IntRet
                        End If
                    End If
                    .Page.End()
                    'vbRp.Report.End()をしても、RptControlを開放しないとテンプレートオープンされたままになる
                    .Report.End()

                End With

            End If

            ' Only the multi-row path calls the top-window helper with this form's handle. Both
            ' paths then close the progress form and clear the field, so the close in Finally is
            ' skipped after a successful run.
            If Not m_frmSyori Is Nothing Then
                If Not m_sokuden Then
                    Dim hwnd As IntPtr = Me.Handle
                    FK01.FK01_FncToTopGamen(hwnd, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing

            End If

            ' Reached only when there was neither a cancel nor an exception.
            IntRet = 0
            Return IntRet

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message names this class and
            ' PrintData_FAX rather than the place where the exception arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & sf.GetMethod.Name
        Finally
            ' Runs after success, cancel and exception alike. The progress form is closed here
            ' when an early return or an exception skipped the close above.
            If Not m_frmSyori Is Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Page and report are ended again in separate guarded blocks. After a normal run they
            ' were already ended, and any exception from a second End is swallowed so it cannot
            ' replace the result or the message.
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception
            End Try

            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

        ' Reached only after the Catch block, so it returns the initial -255.
        Return IntRet
    End Function

    ''' <summary>
    ''' 合計項目：消費税率ごと内訳編集
    ''' </summary>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, ByVal PI_KazeiUriRm As String, ByVal PI_Zeirit As Integer, ByVal PI_Kin As Decimal, ByVal PI_Zeioff As Decimal, ByVal PI_LineZei As Decimal, ByVal PI_IkkatuZei As Decimal)

        ' Adds one line's amounts into m_TotalByZeirit, which holds one entry per pair of tax rate
        ' and tax category code. Adding 1000 and then 500 at rate 10 with category "1" leaves one
        ' entry with Amount 1500, while a later 300 at rate 10 with category "2" adds a second
        ' entry.
        Dim strErrMsg As String = ""
        Dim intZeiList As Integer = -1
        Try
            ' Searches linearly for the first entry matching both the rate and the category code;
            ' -1 in intZeiList means no match.
            If m_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    If m_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso m_TotalByZeirit(i).TaxCategoryCode = PI_KazeiUriCd Then
                        intZeiList = i
                        Exit For
                    End If
                Next
            End If

            Dim wrk As New typTotalByZeirit

            ' A new entry takes its remark from the first call. Later calls for the same pair
            ' never change it, even when they pass a different remark.
            If intZeiList = -1 Then

                wrk.Initialize()
                wrk.ZEIRIT = PI_Zeirit
                wrk.TaxCategoryCode = PI_KazeiUriCd
                wrk.TaxCategoryRemark = PI_KazeiUriRm
                wrk.Amount = PI_Kin
                wrk.ZEIOFF = PI_Zeioff
                wrk.Tax = PI_LineZei
                wrk.LumpSumTax = PI_IkkatuZei

                m_TotalByZeirit.Add(wrk)

            Else
                ' The entry is copied into wrk, updated and stored back at the same index, which
                ' keeps the update in the list whether typTotalByZeirit is a structure or a class.
                wrk = m_TotalByZeirit(intZeiList)
                wrk.Amount += PI_Kin
                wrk.ZEIOFF += PI_Zeioff
                wrk.Tax += PI_LineZei
                wrk.LumpSumTax += PI_IkkatuZei
                m_TotalByZeirit(intZeiList) = wrk
            End If

            ' Exit Sub still runs Finally, where an empty strErrMsg shows no message.
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & sf.GetMethod.Name
        Finally
            ' Errors are shown to the user here instead of being thrown, so the caller keeps
            ' running after a failed call.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

#Region "VBReportのエラー処理"

    ''' <summary>
    ''' Passes each error event of the report control, together with its arguments, to the shared
    ''' Com02 handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error

        Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

End Class
