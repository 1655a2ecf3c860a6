Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.BaseCellType
Imports AdvanceSoftware.VBReport
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win

Imports MiteRio.FK01
Imports MiteRio.Com01
Imports MiteRio.Com02
Imports MiteRio.Com03
Imports MiteRio.Com04
Imports MiteRio.Com05
Imports MiteRio.Com06
Imports MiteRio.Com07
Imports MiteRio.Com08
Imports MiteRio.Com09
Imports MiteRio.Com11
Imports MiteRio.FKCom01
Imports MiteRio.FKCom02
Imports MiteRio.FKCom03
Imports MiteRio.FKCom04
Imports MiteRio.VBReportBase
Imports MiteRio.DB01

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    '========================================================================================
    '   Class Variable
    '========================================================================================
    '請求情報の型
    Private Structure typSeiqInfo
        ''' <summary>請求書を作成している得意先に、なんらかのデータがあるか</summary>
        Dim koAri As Boolean
        ''' <summary>セル（行）インデックス</summary>
        Dim cy As Integer
        ''' <summary>1ページ内の明細行数（既に印刷した明細行数）</summary>
        Dim meisaiCnt As Integer
        ''' <summary>現ページ番号</summary>
        Dim pageNo As Integer
        ''' <summary>出力中請求先コード</summary>
        Dim SeqskCd As String
        ''' <summary>現レコード群（請求先が等しいレコードの集まり）</summary>
        Dim drDen() As DataRow
        ''' <summary>レコード群内インデックス（得意先が等しいレコードは複数ある可能性がある）</summary>
        Dim denIdx As Integer
        ''' <summary>サーバーから受けてきた次請求先レコードNo. 0からスタート。</summary>
        Dim denDataNo As Integer
        ''' <summary>現伝票の请求先（返品を除き親と等しい）</summary>
        Dim denTokskCd As String
        ''' <summary>現伝票得意先名１</summary>
        Dim denTokskNm1 As String
        ''' <summary>現伝票得意先名２</summary>
        Dim denTokskNm2 As String
        ''' <summary>現伝票消費税条件（店訂、外税、内税）</summary>
        Dim tokskTaxProcFl As FKDef.genmTaxProcFl

        '出金伝票用

        ''' <summary>現明細伝票機年月（出金伝票の場合のみ）</summary>
        Dim nowDenYmd As String
        ''' <summary>現明細データ区分</summary>
        Dim nowDataKbn As MDL_DL18_001.enmDataKbn
        ''' <summary>現明細伝票NO</summary>
        Dim nowDenNo As Integer

        ''' <summary>現明細伝票消費税条件（店訂、外税、内税）</summary>
        Dim nowTaxProcFl As FKDef.genmTaxProcFl
        ''' <summary>選択された用品分類計－税抜（返品金額を差し引く）</summary>
        Dim tokskKeiNuki As Decimal
        ''' <summary>選択された用品分類計－税額</summary>
        Dim tokskKeiZei As Decimal

        ''' <summary>スペースキーで選択された用品分類の計 税抜き</summary>
        Dim seqskKeiNuki As Decimal
        ''' <summary>スペースキーで選択された用品分類の計 税額</summary>
        Dim seqskKeiZei As Decimal

        ''' <summary>
        ''' Resets the state for a new run. meisaiCnt starts at 1, so the paging checks, which
        ''' compare it with ReturnMeisaiCnt() + 1, count the line about to be printed. The data kind
        ''' defaults to Uriage and the slip number to 0, so the first slip printed is compared
        ''' against these defaults.
        ''' </summary>
        Public Sub Initialize()
            Me.koAri = False
            Me.cy = 0
            Me.meisaiCnt = 1
            Me.pageNo = 0
            Me.SeqskCd = ""
            Me.drDen = Nothing
            Me.denIdx = 0
            Me.denDataNo = 0
            Me.tokskTaxProcFl = FKDef.genmTaxProcFl.SeiqSoto

            Me.nowDenYmd = ""

            Me.nowDataKbn = MDL_DL18_001.enmDataKbn.Uriage
            Me.nowDenNo = 0
            Me.nowTaxProcFl = FKDef.genmTaxProcFl.SeiqSoto
            Me.tokskKeiNuki = 0
            Me.tokskKeiZei = 0
            Me.seqskKeiNuki = 0
            Me.seqskKeiZei = 0
        End Sub

        ''' <summary>請求在住
        ''' <para>作成日　：2023.07.12</para>
        ''' </summary>
        ''' <param name="PI_isGokeiSeiq">（INP)合計するならtrue</param>
        Public Sub MeisaiCountUp(PI_isGokeiSeiq As Boolean)
            ' Both branches advance cy by 2, so every printed line takes two sheet rows whether
            ' total mode is on or off; e.g. cy 0 becomes 2 after the first line and 4 after the
            ' second.
            If PI_isGokeiSeiq Then
                Me.cy += 2
            Else
                Me.cy += 2
            End If
            ' meisaiCnt counts the lines on the current page; the print routines compare it with
            ' ReturnMeisaiCnt() to decide when MakeNewPage is needed.
            Me.meisaiCnt += 1
        End Sub
    End Structure

    '請求情報

    '各印刷対象のチェックボックスオブジェクト

    Private Structure typTotalByZeirit

        ''' <summary>
        ''' One entry per pair of tax rate (ZEIRIT) and tax code (KAZEI_CD). KIN, ZEIOFF and
        ''' IKKATUZEI are running sums built by AddToTotalByZeirit, and KAZEI_RM is the label
        ''' printed in front of the rate.
        ''' </summary>
        Public ZEIRIT As Decimal
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public IKKATUZEI As Decimal

        Public Sub Initialize()
            Me.ZEIRIT = 0
            Me.KAZEI_CD = ""
            Me.KAZEI_RM = ""
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.IKKATUZEI = 0
        End Sub

    End Structure

    ''' <summary>
    ''' クリアモード
    ''' </summary>
    Private Enum MyMode
        InitErr = 0     'エラークリア初期化
        Init = 1        '通常初期化
        Hyoji = 2       '表示条件フォーカスセット

    End Enum

    ''' <summary>
    ''' Writes one payment detail line at m_SeiqNow.cy without advancing cy or meisaiCnt, so the
    ''' next line needs the row moved first. A missing column, or a DBNull in a column passed to
    ''' CStr or CInt, raises an exception; that exception is shown in a message box and yields -255.
    ''' </summary>
    Private Function Print_MeisaiNyukin(ByRef PI_dr As DataRow) As Integer
        '==========================================================================================
        '処理内容　伝票明細出力
        '   入　　力：PI_dr = 一覧の行
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================
        Dim TheError As String = ""

        ' Preset to the failure code so that any path that does not reach the final assignment,
        ' including the exception path, returns -255.
        Print_MeisaiNyukin = -255

        Try
            With XlsxReport1

                Dim cy As Integer

                cy = m_SeiqNow.cy

                '伝票年月日
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr("DEN_YMD")).Trim() Then
                    ' The date is printed only when it differs from the last printed date. For
                    ' example, three lines dated D1, D1 and D2 show the date on the first and
                    ' third lines only.
                    .Cell("**明細_年月日", 0, cy).Value = ToYMDFormat(PI_dr("DEN_YMD").ToString(), FORMAT_DATE_TYPE.SLASH_YMD)
                    m_SeiqNow.nowDenYmd = CStr(PI_dr("DEN_YMD")).Trim()
                End If

                '伝票区分名
                .Cell("**明細_伝区", 0, cy).Value = PI_dr("DENKU_RM").ToString()

                'データ区分  伝票NO　が前行と異なれば
                If CInt(m_SeiqNow.nowDataKbn) <> CInt(PI_dr("DATA_KBN")) Or Not m_SeiqNow.nowDenNo = CInt(PI_dr("DEN_NO")) Then

                    '伝票NO
                    .Cell("**明細_伝票NO", 0, cy).Value = PI_dr("DEN_NO").ToString()

                    ' Remembers the data kind and slip number so later lines of the same slip
                    ' leave the number blank. A change in either prints it again, so equal numbers
                    ' under different data kinds still show.
                    m_SeiqNow.nowDataKbn = CInt(PI_dr("DATA_KBN"))
                    m_SeiqNow.nowDenNo = CInt(PI_dr("DEN_NO"))
                End If

                '商品名
                .Cell("**明細_品名１", 0, cy).Value = CStr(PI_dr("KOZA_NM"))

                '金額
                .Cell("**明細_金額", 0, cy).Value = ToCurrency(CStr(PI_dr("KIN")))

                '備考
                .Cell("**明細_備考１", 0, cy).Value = PI_dr("BIKOU").ToString()
                ' The same remark text goes into both remark cells of the template.
                .Cell("**明細_備考１＋２", 0, cy).Value = PI_dr("BIKOU").ToString()

            End With

            Print_MeisaiNyukin = 0

        Catch ex As Exception
            '20150914　追加　開始*********************************************************************************
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method rather than the frame that threw.
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            '20150914　追加　終了*********************************************************************************

        Finally
            ' The error is only reported here in Finally and is not rethrown; the caller sees just
            ' the -255 return.
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            '正常終了時の処理

        End Try

    End Function

    ''' <summary>
    ''' Prints the customer header line from denTokskNm1, denTokskNm2 and denTokskCd in m_SeiqNow
    ''' and then advances one line. If a new page is needed and MakeNewPage fails, the jump skips
    ''' the header and the function returns -255.
    ''' </summary>
    Private Function Print_MeisaiTokskTop() As Integer
        '==========================================================================================
        '処理内容　各得意先初めの印字
        '   入　　力：
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================
        Dim TheError As String = ""

        Print_MeisaiTokskTop = -255

        Try
            With XlsxReport1
                ' meisaiCnt equal to ReturnMeisaiCnt() + 1 means the page already holds its full
                ' number of lines. For example, with ReturnMeisaiCnt() at 30, meisaiCnt is 31
                ' after 30 lines and a new page starts. The GoTo leaves the Try, so Finally still
                ' runs.
                If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                    '1ページの限界値に達していれば新ページ
                    If MakeNewPage() < 0 Then GoTo ExitPrint_MeisaiTokskTop
                End If

                ' In total mode the names and the code go into one slip-area cell as "name1
                ' name2(code)". Otherwise they are split across three detail cells, with a leading
                ' space before each name.
                If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                    .Cell("**伝票_年月日", 0, m_SeiqNow.cy).Value = m_SeiqNow.denTokskNm1 & " " & m_SeiqNow.denTokskNm2 & "(" & m_SeiqNow.denTokskCd & ")"
                Else
                    .Cell("**明細_商品コード", 0, m_SeiqNow.cy).Value = " " & m_SeiqNow.denTokskNm1
                    .Cell("**明細_品名１", 0, m_SeiqNow.cy).Value = " " & m_SeiqNow.denTokskNm2
                    .Cell("**明細_得意先コード", 0, m_SeiqNow.cy).Value = "(" & m_SeiqNow.denTokskCd & ")"
                End If

                ' Advances only after writing, so the header takes the current line pair and the
                ' next output lands two rows lower.
                m_SeiqNow.MeisaiCountUp(MDL_DL18_Main.m_Joken.chkGoukei)

            End With

            Print_MeisaiTokskTop = 0

        Catch ex As Exception
            '20150914　追加　開始*********************************************************************************
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            '20150914　追加　終了*********************************************************************************

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
ExitPrint_MeisaiTokskTop:

    End Function

    ''' <summary>
    ''' Prints the customer sales total, the sum of tokskKeiNuki and tokskKeiZei accumulated by
    ''' Print_GokeiSeiq, then zeroes both so the next customer starts from 0. The billing-customer
    ''' sums are left for Print_MeisaiUriGokei.
    ''' </summary>
    Private Function Print_MeisaiTokskGokei() As Integer

        '==========================================================================================
        '処理内容　各得意先合計の印字
        '   入　　力：
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================

        Dim TheError As String = ""

        Print_MeisaiTokskGokei = -255


        Try
            With XlsxReport1
                If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                    '1ページの限界値に達していれば新ページ
                    If MakeNewPage() < 0 Then GoTo ExitPrint_MeisaiTokskGokei
                End If

                .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "売上合計"

                If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                    ' For example, tokskKeiNuki 12,000 and tokskKeiZei 1,200 print 13,200. Total
                    ' mode uses the total-amount column; otherwise the detail amount column is
                    ' used.
                    .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.tokskKeiNuki + m_SeiqNow.tokskKeiZei)
                Else
                    .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.tokskKeiNuki + m_SeiqNow.tokskKeiZei)
                End If

                m_SeiqNow.MeisaiCountUp(MDL_DL18_Main.m_Joken.chkGoukei)
                ' The reset happens only after the line is written and counted; when MakeNewPage
                ' fails above, the jump skips it and the totals are kept.
                m_SeiqNow.tokskKeiNuki = 0
                m_SeiqNow.tokskKeiZei = 0

            End With

            Print_MeisaiTokskGokei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
ExitPrint_MeisaiTokskGokei:

    End Function

    ''' <summary>
    ''' Prints one slip-summary line at m_SeiqNow.cy from a group of rows. The date, data kind and
    ''' slip number come from the first row, and the amounts are summed over all rows. The row is
    ''' not advanced. An empty PI_dr throws at PI_dr(0) after the loop, which ends in the message
    ''' box and -255.
    ''' </summary>
    Private Function Print_GokeiSeiq(ByRef PI_dr() As DataRow, PI_isUriden As Boolean) As Integer
        '==========================================================================================
        '処理内容　請求済伝票計　印字
        '   入　　力：
        '             PI_isUriden: 売上場合True、入金の場合False
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================
        Dim TheError As String = ""
        Print_GokeiSeiq = -255

        ' totalNuki and totalZei are sums for this line only; IkkatuTotal sums KIN for a payment
        ' line.
        Dim totalNuki As Decimal = 0
        Dim totalZei As Decimal = 0
        Dim IkkatuTotal As Decimal = 0
        Try

            With XlsxReport1
                Dim cy As Integer

                cy = m_SeiqNow.cy

                Dim i As Integer
                ' For example, two sales rows with ZEIOFF 1,000 and 2,000 and IKKATUZEI 100 and
                ' 200 give totalNuki 3,000 and totalZei 300, and the same 3,000 and 300 are added
                ' to both the toksk and seqsk running totals.
                For i = 0 To PI_dr.Length - 1
                    If PI_isUriden = True Then
                        totalNuki += CDec(PI_dr(i)("ZEIOFF"))
                        totalZei += CDec(PI_dr(i)("IKKATUZEI"))
                        m_SeiqNow.tokskKeiNuki += CDec(PI_dr(i)("ZEIOFF"))
                        m_SeiqNow.tokskKeiZei += CDec(PI_dr(i)("IKKATUZEI"))
                        m_SeiqNow.seqskKeiNuki += CDec(PI_dr(i)("ZEIOFF"))
                        m_SeiqNow.seqskKeiZei += CDec(PI_dr(i)("IKKATUZEI"))
                    Else
                        ' Payment rows contribute only KIN; the running sales totals stay
                        ' unchanged.
                        IkkatuTotal += CDec(PI_dr(i)("KIN"))
                    End If
                Next

                '伝票年月日
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr(0)("DEN_YMD")).Trim() Then
                    .Cell("**伝票_年月日", 0, cy).Value = ToYMDFormat(PI_dr(0)("DEN_YMD").ToString(), FORMAT_DATE_TYPE.SLASH_YMD)
                    m_SeiqNow.nowDenYmd = CStr(PI_dr(0)("DEN_YMD")).Trim()
                End If

                'データ区分  伝票NO　が前行と異なれば
                If CInt(m_SeiqNow.nowDataKbn) <> CInt(PI_dr(0)("DATA_KBN")) Or Not m_SeiqNow.nowDenNo = CInt(PI_dr(0)("DEN_NO")) Then
                    '伝票NO
                    If CInt(PI_dr(0)("DEN_NO")) = 999999999 Then
                        ' DEN_NO 999999999 marks the group that carries the billing-time tax, so
                        ' its slip-number cell shows this label instead of the number.
                        .Cell("**伝票_伝票NO", 0, cy).Value = "請求時消費税"
                    Else
                        .Cell("**伝票_伝票NO", 0, cy).Value = PI_dr(0)("DEN_NO").ToString()
                    End If
                    ' These are the same fields Print_MeisaiNyukin updates, so blank-number
                    ' suppression carries across sales and payment lines alike.
                    m_SeiqNow.nowDataKbn = CInt(PI_dr(0)("DATA_KBN"))
                    m_SeiqNow.nowDenNo = CInt(PI_dr(0)("DEN_NO"))
                End If

                If PI_isUriden = True Then
                    '請求済伝票本体に金額、消費税を印字
                    '売上行に入金を出す
                    '請求時消費税（自己の得意先の請求時の消費税）自己印刷時は６種定義の請求時消費税であるが、得意先が親の場合は、子の消費税の和を返される。
                    '景色の請求時伝票は
                    '請求時消費税項目：請求済本体行印刷の最後で印刷した請求時消費税の和を（通常税率、軽減税率）求めて印字する。

                    Dim taxProc As FKDef.genmTaxProcFl
                    ' The tax handling comes from the billing customer row m_drSeqsk, not from the
                    ' slip rows.
                    taxProc = CInt(m_drSeqsk("TAX_PROC_FL"))

                    ' Under SeiqSoto, a normal slip line shows only the pre-tax amount and the
                    ' 999999999 line shows only the tax. Under any other setting, both amounts go
                    ' on the same line.
                    If taxProc = FKDef.genmTaxProcFl.SeiqSoto Then
                        '請求時消費の外税ならば消費税は別項目
                        If CInt(PI_dr(0)("DEN_NO")) = 999999999 Then
                            .Cell("**伝票_消費税", 0, cy).Value = ToCurrency(totalZei.ToString())
                        Else
                            .Cell("**伝票_金額", 0, cy).Value = ToCurrency(totalNuki.ToString())
                        End If
                    Else
                        .Cell("**伝票_金額", 0, cy).Value = ToCurrency(totalNuki.ToString())
                        .Cell("**伝票_消費税", 0, cy).Value = ToCurrency(totalZei.ToString())
                    End If

                    '納入先
                    .Cell("**伝票_納入先名１", 0, cy).Value = PI_dr(0)("NOUNYU_NM1").ToString()
                    ' Delivery names come from the first row only; ToString turns a DBNull into an
                    ' empty string instead of throwing.
                    .Cell("**伝票_納入先名２", 0, cy).Value = PI_dr(0)("NOUNYU_NM2").ToString()
                Else
                    '請求済伝票本体に入金額金額を印字
                    .Cell("**伝票_入金額", 0, cy).Value = ToCurrency(IkkatuTotal.ToString())
                End If

            End With

            Print_GokeiSeiq = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


    ''' <summary>
    ''' Errors raised by the report engine are passed, together with the report object, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' バージョン / 作成 / 修正内容
        '
        ' 2019/04/23
        '     (新規作成)
        '
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Restores the two print checkboxes and chkGoukei from the ini section named after this form.
    ''' The checkbox keys come from m_iniKeyInsatuOn, index-matched with m_chkInsatuOn. Returns 0,
    ''' or -255 after an exception has been shown.
    ''' </summary>
    Private Function ReadIni() As Integer
        '========================================================================================
        '   関数名　：ReadIni
        '   処理内容：iniファイルからINPの前回状態を読み込む
        '   戻り値　：0 success, success以外 error
        '   備　考　：
        '========================================================================================
        Dim TheError As String = ""
        Dim ReadValue As String = ""

        ReadIni = -255

        Try
            For i As Integer = 0 To 1
                '印刷有り/無し
                Com05_IniGet(gstrMyPgIniFullPath, Me.Name, MDL_DL18_Main.m_iniKeyInsatuOn(i), ReadValue)
                ' Only the value "0" unchecks the box; any other value read checks it.
                If ReadValue.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next i

            '合計表示対象
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkGoukei", ReadValue)
            ' Follows the same "0" rule. The value lands in the shared condition m_Joken, which
            ' sets the column layout used by the header and total print routines.
            If ReadValue.Trim = "0" Then
                MDL_DL18_Main.m_Joken.chkGoukei = False
            Else
                MDL_DL18_Main.m_Joken.chkGoukei = True
            End If

            '正常終了時の処理

            ReadIni = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Function

    ''' <summary>
    ''' Writes the same keys ReadIni reads, "1" for checked and "0" for unchecked, so saving and
    ''' then loading gives back the same states.
    ''' </summary>
    Private Function WriteIni() As Integer
        '========================================================================================
        '   関数名　：WriteIni
        '   処理内容：iniファイルにINPの状態を書き込む
        '   戻り値　：0 success, success以外 error
        '   備　考　：
        '========================================================================================
        Dim TheError As String = ""

        WriteIni = -255

        Try
            For i As Integer = 0 To 1
                '印刷有り/無し
                If m_chkInsatuOn(i).Checked Then
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, MDL_DL18_Main.m_iniKeyInsatuOn(i), "1")
                Else
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, MDL_DL18_Main.m_iniKeyInsatuOn(i), "0")
                End If
            Next i

            '合計表示対象
            If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkGoukei", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkGoukei", "0")
            End If

            '正常終了

            WriteIni = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Adds a selection from row 0, column 0 that spans every current row and 11 columns; it adds
    ''' to existing selections rather than replacing them.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        '==========================================================================================
        '   処理内容：一覧部の全行選択
        '   　　　　：
        '   入　　力：なし
        '==========================================================================================

        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 11)
    End Sub

    ''' <summary>
    ''' Clears every selected range through the selection model of the active sheet.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        '==========================================================================================
        '   処理内容：一覧部の全行選択解除
        '   　　　　：
        '   入　　力：なし
        '==========================================================================================

        spdBody.ActiveSheet.Models.Selection.ClearSelection()

    End Sub

    ''' <summary>
    ''' Cancelling the event stops the grid's default double-click action. The handler then calls
    ''' SubF6Syori without passing the clicked cell.
    ''' </summary>
    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick
        '========================================================================================
        '   関数名　：spdBody_CellDoubleClick
        '   処理内容：得意先名をダブルクリックすると
        '             得意先マスタメンテナンスを呼び出して得意先マスタメンテナンスを呼出す
        '   戻り値　：なし
        '   備　考　：
        '========================================================================================
        e.Cancel = True
        SubF6Syori()
    End Sub
    ''' <summary>
    ''' Prints three closing lines for the billing customer: seqskKeiNuki, seqskKeiZei, and their
    ''' sum marked with double asterisks. For example, 50,000 and 5,000 print 50,000, 5,000 and
    ''' 55,000. The seqsk sums are not reset here.
    ''' </summary>
    Private Function Print_MeisaiUriGokei() As Integer
        '==========================================================================================
        '処理内容　各得意先 売上合計　消費税　合計の印字
        '   入　　力：
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================
        Dim TheError As String = ""

        Print_MeisaiUriGokei = -255
        Try
            With XlsxReport1

                For i = 0 To 2
                    ' The page test runs before each of the three lines, so the block can be split
                    ' across pages.
                    If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                        '1ページの限界値に達していれば新ページ
                        If MakeNewPage() < 0 Then GoTo ExitPrint_MeisaiTokskGokei
                    End If

                    Select Case i
                        Case 0
                            .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                            .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                            .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "税抜売上額"

                            If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                                .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiNuki)
                            Else
                                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiNuki)
                            End If

                        Case 1
                            .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                            .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                            .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "消費税額"

                            If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                                .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiZei)
                            Else
                                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiZei)
                            End If

                        Case 2
                            .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊＊"
                            .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊＊"
                            .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "合計売上額"

                            If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                                .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiNuki + m_SeiqNow.seqskKeiZei)
                            Else
                                .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_SeiqNow.seqskKeiNuki + m_SeiqNow.seqskKeiZei)
                            End If
                    End Select
                    ' Each line is counted after writing so the next one lands two rows lower.
                    m_SeiqNow.MeisaiCountUp(MDL_DL18_Main.m_Joken.chkGoukei)
                Next

            End With

            Print_MeisaiUriGokei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
' Reached by the GoTo when MakeNewPage fails, while the return value is still -255.
ExitPrint_MeisaiTokskGokei:

    End Function
    ''' <summary>
    ''' Adds one set of amounts to the entry whose tax rate and tax code both match, or appends a
    ''' new entry when none matches. m_TotalByZeirit therefore holds one entry per rate-code pair,
    ''' in first-seen order. Errors are only shown in a message box; nothing reports failure to the
    ''' caller.
    ''' </summary>
    Private Sub AddToTotalByZeirit(PI_KazeiUriCd As String, PI_KazeiUriRm As String, PI_Zeirit As Integer, PI_Kin As Decimal, PI_Zeioff As Decimal, PI_IkkatuZei As Decimal)
        '========================================================================================
        '   機能　　: 合計表示対象 =TrueならばmTotalByZeiritリストに、 消費税額、合計売上額、税抜き売り上げ金額を加算する
        '             mTotalByZeiritは、消費税率ごとにstrict型の構造体をListした物。ページ終了まで使用する。
        '   返り値　: 0 =        Success
        '            : その他 =   Error
        '=========================================================================================
        Dim TheError As String = ""
        ' rtn stays -1 when the list is empty or no entry matches.
        Dim rtn As Integer = -1
        Try
            'Listに同じ税率があれば rtn に Index を代入して同じ税率がないかを調べる
            If m_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    ' Both rate and code must match, so the same rate under a different tax code
                    ' gets its own entry. The Integer PI_Zeirit is compared with the Decimal
                    ' ZEIRIT field.
                    If m_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso m_TotalByZeirit(i).KAZEI_CD = PI_KazeiUriCd Then
                        rtn = i
                        Exit For
                    End If
                Next i
            End If
            Dim ttt As New typTotalByZeirit
            If rtn = -1 Then
                '同じ税率がないならば、構造体に各値をセットしてリストに追加
                ttt.Initialize()
                ttt.ZEIRIT = PI_Zeirit
                ttt.KAZEI_CD = PI_KazeiUriCd
                ttt.KAZEI_RM = PI_KazeiUriRm
                ttt.KIN = PI_Kin
                ttt.ZEIOFF = PI_Zeioff
                ttt.IKKATUZEI = PI_IkkatuZei
                m_TotalByZeirit.Add(ttt)

            Else
                '同じ税率があったならば、リストから構造体を取り出してそのインデックスに 各値を加算
                ttt = m_TotalByZeirit(rtn)
                ' typTotalByZeirit is a structure, so the indexer returns a copy; the copy is
                ' changed and then written back at the line below. KAZEI_RM keeps the label from
                ' the first addition. For example, ZEIOFF 1,000 plus a call with 500 becomes
                ' 1,500.
                ttt.KIN += PI_Kin
                ttt.ZEIOFF += PI_Zeioff
                ttt.IKKATUZEI += PI_IkkatuZei
                m_TotalByZeirit(rtn) = ttt
            End If

            ' Exit Sub inside Try still runs Finally, where TheError is empty on this path.
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Prints the per-rate summary collected by AddToTotalByZeirit, in the order the entries were
    ''' added. Each entry gets a pre-tax line and, when its rate is not 0, a tax line. The list is
    ''' not cleared here.
    ''' </summary>
    Private Function Print_ZeiritGokei() As Integer
        '==========================================================================================
        '処理内容　請求時消費税ごと集計
        '   入　　力：
        '   戻り　値：True = 正常、False = 異常
        '==========================================================================================
        Dim TheError As String = ""

        Print_ZeiritGokei = -255
        Try
            With XlsxReport1
                If m_TotalByZeirit.Count > 0 Then
                    '   State： 消費税率ごとの消費税額、売り上げ合計、売り上げ税抜き金額が記録されているListをAddしていく
                    For i = 0 To m_TotalByZeirit.Count - 1
                        '   Listに存在する（＝全0でない）税率構造体のインデックスから値を取り出して印字。
                        For j = 0 To 1
                            ' A rate of 0 gets no tax line; only its pre-tax amount is printed.
                            If j = 1 AndAlso m_TotalByZeirit(i).ZEIRIT = 0 Then Continue For

                            ' Here the page test is meisaiCnt >= ReturnMeisaiCnt() and the line
                            ' count-up comes before writing, not after. On a new page the line is
                            ' written wherever MakeNewPage leaves cy, with no count-up.
                            If m_SeiqNow.meisaiCnt >= ReturnMeisaiCnt() Then
                                '1ページの限界値に達していれば新ページ
                                If MakeNewPage() < 0 Then GoTo ExitPrint_MeisaiTokskGokei
                            Else
                                m_SeiqNow.MeisaiCountUp(MDL_DL18_Main.m_Joken.chkGoukei)

                            End If

                            Dim KazeiRm As String = ""
                            ' For example, rate 8 gives the KAZEI_RM text followed by " 8%"; a
                            ' rate of 0 shows the KAZEI_RM text alone.
                            If m_TotalByZeirit(i).ZEIRIT <> 0 Then
                                KazeiRm = m_TotalByZeirit(i).KAZEI_RM & " " & m_TotalByZeirit(i).ZEIRIT & "%"
                            Else
                                KazeiRm = m_TotalByZeirit(i).KAZEI_RM
                            End If
                            If j = 0 Then
                                .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                                .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                                .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "税抜金額 " & "(" & KazeiRm & ")"

                                If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                                    .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_TotalByZeirit(i).ZEIOFF)
                                Else
                                    .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_TotalByZeirit(i).ZEIOFF)
                                End If
                            Else
                                .Cell("**明細_記号１", 0, m_SeiqNow.cy).Value = "＊"
                                .Cell("**明細_記号２", 0, m_SeiqNow.cy).Value = "＊"
                                .Cell("**明細_合計", 0, m_SeiqNow.cy).Value = "消費税   " & "(" & KazeiRm & ")"

                                If MDL_DL18_Main.m_Joken.chkGoukei = True Then
                                    .Cell("**明細_合計金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_TotalByZeirit(i).IKKATUZEI)
                                Else
                                    .Cell("**明細_金額", 0, m_SeiqNow.cy).Value = ToCurrency(m_TotalByZeirit(i).IKKATUZEI)
                                End If
                            End If
                        Next
                    Next
                End If
            End With

            Print_ZeiritGokei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            TheError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If TheError <> "" Then
                MessageBox.Show(TheError, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
' Reached by the GoTo when MakeNewPage fails, so the function returns -255 with the remaining
' entries unprinted.
ExitPrint_MeisaiTokskGokei:

    End Function

End Class
