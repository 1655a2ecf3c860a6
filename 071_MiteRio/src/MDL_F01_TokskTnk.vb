' Imports customer-specific product unit prices from a delimited text file into the price master,
' all inside one database transaction. Import_TokskTnk checks the user's update permission and
' reads the whole file. It then loads the customer, product and tax-rate masters through
' GetMasterList_NeedAlways, and for each data line calls CheckDataLine to parse and validate it,
' then Kousin to insert or update the row. Module-level state carries results between these calls:
' the master lists and tax rate are read once per import, the m_existId flags record which price
' columns the layout contains, and m_existMyRec, set by CheckDataLine, tells the following Kousin
' whether to insert or update. Any failure or cancel stops the run, rolls the transaction back and
' returns a message that includes the file line number. SetListTokskTnkItem supplies the list of
' price columns that can be placed in the layout.
Option Explicit On
Option Strict On

Imports System.Globalization

Module MDL_F01_TokskTnk
    ''' <summary>
    ''' Program ID passed to the permission lookup.
    ''' </summary>
    Private Const C_PG_ID As String = "M54"

#Region "構造体、処理用変数"
    ''' <summary>
    ''' Values are compared with the entries of m_arrID and written to ListView item tags by
    ''' SetListTokskTnkItem, so the numeric value of each member matters; ListEnd only bounds the
    ''' loop there.
    ''' </summary>
    Private Enum MyId
        TOKSK_CD
        HIN_CD
        URI_TNK_NUKI
        URI_TNK_KOMI
        URI_TNK_NUKI_RENT
        URI_TNK_KOMI_RENT
        ListEnd
    End Enum
#End Region

#Region "共通処理用変数"
    ''' <summary>
    ''' Price master access object, created once per import; CheckDataLine uses it to find existing
    ''' rows and Kousin uses it to write them.
    ''' </summary>
    Private m_clsTokskTnk As CLS_M54_TokskTnk = Nothing
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    Private m_clsHin As CLS_M52_Hin = Nothing
    Private m_clsKazei As CLS_M01_Kazei = Nothing
    ''' <summary>
    ''' Customer and product masters loaded once per import; CheckDataLine searches them linearly by
    ''' trimmed code and keeps the matching index for the tax calculation after its column loop.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    ''' <summary>
    ''' Tax rate for category A2 as of the import date, used as a percentage: 10 gives a factor of
    ''' 110/100.
    ''' </summary>
    Private m_zeiritA2 As Integer
    ''' <summary>
    ''' Set by CheckDataLine for the current line and read by the Kousin call that follows it: True
    ''' means the customer/product row already exists and is updated, False means it is inserted.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Whether the layout contains each price column, computed once before the line loop; a
    ''' tax-included price is derived only when its tax-excluded column is present and the
    ''' tax-included one is not.
    ''' </summary>
    Private m_existIdNuki As Boolean
    Private m_existIdKomi As Boolean
    Private m_existIdNukiRent As Boolean
    Private m_existIdKomiRent As Boolean
#End Region

    ''' <summary>データインポートを実行する</summary>
    ''' <param name="PI_FilePath">インポートするファイルパス</param>
    ''' <param name="PI_IdLineNo">ファイルの何行目からインポート</param>
    ''' <param name="PO_ErrMsg">ユーザーへの表示文</param>
    ''' <returns>0=エラーなし、0以外=エラーあり</returns>
    Public Function Import_TokskTnk(PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step succeeds, so each Exit Try yields a failure result and,
        ' once the transaction is open, triggers the rollback in Finally.
        Dim lngRet As Integer = -255
        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Kousin increments these counters. After a failed run they still hold the counts
            ' reached before the abort, even though those rows were rolled back.
            m_insCnt = 0
            m_updCnt = 0

            '------------------------------------------------------------
            '権限ﾁｪｯｸ&取得
            '------------------------------------------------------------
            Dim lngKengen As Integer = 0
            ' A negative result means the permission lookup failed and has already filled
            ' PO_ErrMsg.
            If FK01_GetKengen(C_PG_ID, gstrInpMan, lngKengen, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            '権限ﾁｪｯｸ : 更新権限※以外=更新不可
            If Not FK01_Kengen_CanExecute(lngKengen) Then
                PO_ErrMsg = "得意先別商品単価登録の更新権限がありません"
                Exit Try
            End If

            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先別商品単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If
            m_frmSyori.SetBarValue(1, 0, 0)

            Dim strFileList() As String
            ' The character set comes from a module setting: 0 reads the file as code page 932
            ' (Shift_JIS), and any other value reads it as UTF-8. The whole file is read into
            ' memory before any database work.
            If m_txtCharactorCode = 0 Then
                strFileList = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                strFileList = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Masters and the tax rate must be loaded before the line loop, because CheckDataLine
            ' validates codes against these lists and computes prices with the rate.
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            '税抜・税込の単価を指定しているか
            m_existIdNuki = False
            m_existIdKomi = False
            ' The flags depend only on the configured layout, not on the values in any line.
            For idx As Integer = 0 To m_arrID.Count - 1
                If m_arrID(idx) = MyId.URI_TNK_NUKI Then m_existIdNuki = True
                If m_arrID(idx) = MyId.URI_TNK_KOMI Then m_existIdKomi = True
            Next
            m_existIdNukiRent = False
            m_existIdKomiRent = False
            For idx As Integer = 0 To m_arrID.Count - 1
                If m_arrID(idx) = MyId.URI_TNK_NUKI_RENT Then m_existIdNukiRent = True
                If m_arrID(idx) = MyId.URI_TNK_KOMI_RENT Then m_existIdKomiRent = True
            Next

            m_frmSyori.SetBarValue(strFileList.Length, 0, 0)


            '-------------------------------
            'トランザクション開始
            '-------------------------------
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True

            ' PI_IdLineNo is used as a zero-based array index, so 1 skips the first physical line;
            ' reported line numbers add 1, e.g. intPtr 4 is shown as 5行目.
            For intPtr As Integer = PI_IdLineNo To strFileList.Length - 1

                Dim udtTokskTnk As New CLS_M54_TokskTnk.gtypTokskTnk

                ' CheckDataLine must run before Kousin for the same line because it sets
                ' m_existMyRec, which decides insert or update.
                If CheckDataLine(strFileList(intPtr), udtTokskTnk, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(intPtr + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                If Kousin(udtTokskTnk, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(intPtr + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                m_frmSyori.CountUp(3)
                Application.DoEvents()
                ' Cancel is checked after each written line; leaving through Exit Try keeps lngRet
                ' at -255, so the rollback undoes every line already written.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            '-------------------------------
            'トランザクション終了
            '-------------------------------
            gcnnMain.Commit()
            blnTran = False

            ' Reached only after Commit; returning 0 also stops the Finally block from rolling
            ' back.
            lngRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' and method name after the exception text.
            Dim astTrace As New StackTrace()
            Dim astFrame As StackFrame = astTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & astFrame.GetMethod().ReflectedType.ToString & vbCrLf & astFrame.GetMethod().Name

        Finally
            ' Rollback runs only for a failed run with an open transaction; blnTran is set only
            ' after BeginTrans succeeds and is cleared after Commit.
            If (lngRet <> 0 And blnTran = True) Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try

        Return lngRet

    End Function

    ''' <summary>処理に必須のマスタ情報を取得する</summary>
    ''' <param name="PO_ErrMsg">ユーザーへの表示文</param>
    ''' <returns>0=エラーなし、0以外=エラーあり</returns>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only after all four loads succeed; a cancel between steps returns -255 with
        ' the cancel message.
        Dim lngRet As Integer = -255

        Try
            PO_ErrMsg = ""
            ' The first argument 4 matches the four CountUp(1) calls that follow.
            m_frmSyori.SetBarValue(4, 0, 0)

            '------------------------------------------------------------
            '得意先別商品単価マスタクラス生成
            '------------------------------------------------------------
            m_clsTokskTnk = New CLS_M54_TokskTnk(gcnnMain)

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '------------------------------------------------------------
            '得意先マスタ取得
            '------------------------------------------------------------
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            ' The customer and product masters are read whole into the module lists. A negative
            ' return is a failure with the message already set.
            If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '------------------------------------------------------------
            '商品マスタ取得
            '------------------------------------------------------------
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '------------------------------------------------------------
            '税率取得(商品課税区分ごと)
            '------------------------------------------------------------
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            m_zeiritA2 = 0
            ' The rate is looked up for today's date, formatted with the invariant culture so the
            ' yyyyMMdd string uses Gregorian digits whatever the user's culture. Any nonzero
            ' result fails here, unlike the negative-only checks above.
            If m_clsKazei.GetZeirit("A2", Now.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo), m_zeiritA2, PO_ErrMsg) <> 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '------------------------------------------------------------

            lngRet = 0

        Catch ex As Exception
            Dim astTrace As New StackTrace()
            Dim astFrame As StackFrame = astTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & astFrame.GetMethod().ReflectedType.ToString & vbCrLf & astFrame.GetMethod().Name
        End Try

        Return lngRet

    End Function

    ''' <summary>ファイルのデータ中身を確認する</summary>
    ''' <param name="PI_Line">ファイルの1行文字列</param>
    ''' <param name="PO_Struct">取り込み対象レコード</param>
    ''' <param name="PO_ErrMsg">ユーザーへの表示文</param>
    ''' <returns>0=エラーなし、0以外=エラーあり</returns>
    Private Function CheckDataLine(PI_Line As String, ByRef PO_Struct As CLS_M54_TokskTnk.gtypTokskTnk, ByRef PO_ErrMsg As String) As Integer

        Dim lngRet As Integer = -255
        Dim lngSubRet As Integer
        Dim intToksk As Integer
        Dim intHin As Integer
        Dim astMsg As String
        Dim astEncoding_Csv As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""
            ' The struct is reset at the start of every line so values from a previous line never
            ' carry over.
            PO_Struct.Initialize()
            Dim arrVal As String() = Nothing

            ' The separator is a module setting: 0 splits on tabs, and any other value splits on
            ' commas.
            If m_txtSeparator = 0 Then
                arrVal = PI_Line.Split(ControlChars.Tab)
            Else
                arrVal = PI_Line.Split(","c)
            End If

            ' A line may have more fields than the layout, and extra trailing fields are ignored,
            ' but fewer is an error. An empty line splits into one empty field, so with a layout
            ' of two or more columns it fails here.
            If arrVal.Length < m_arrID.Count Then
                '項目が足りない
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            Dim blnExist As Boolean
            ' Fields are matched to layout entries by position: field ncol is interpreted as kind
            ' m_arrID(ncol).
            For ncol As Integer = 0 To m_arrID.Count - 1
                '前後の空白を除く
                arrVal(ncol) = arrVal(ncol).Trim
                Dim astVal As String = arrVal(ncol).Trim

                '前後のダブルクォートを除く
                If astVal <> "" Then
                    ' Only one leading and one trailing double quote are removed, so "ABC" in
                    ' quotes becomes ABC. A field holding a single quote character becomes empty
                    ' and then fails the required or numeric check.
                    If astVal.Substring(0, 1) = """" Then astVal = astVal.Substring(1)
                    If astVal <> "" AndAlso astVal.Substring(astVal.Length - 1, 1) = """" Then astVal = astVal.Substring(0, astVal.Length - 1)
                End If

                Select Case m_arrID(ncol)
                    Case MyId.TOKSK_CD

                        astMsg = "得意先コード " & " (" & CStr(ncol + 1) & "列目)  "

                        If astVal = "" Then
                            PO_ErrMsg = astMsg & "が指定されていません"
                            Exit Try
                        End If

                        ' The master code is trimmed before comparing; the index is kept for the
                        ' rounding call after the loop.
                        blnExist = False
                        For idx As Integer = 0 To m_lstToksk.Count - 1
                            If m_lstToksk(idx).CD.Trim() = astVal Then
                                intToksk = idx
                                blnExist = True
                                Exit For
                            End If
                        Next
                        If Not blnExist Then
                            PO_ErrMsg = astMsg & "に未登録のコードが指定されています     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.TOKSK_CD = astVal

                    Case MyId.HIN_CD

                        astMsg = "商品コード " & " (" & CStr(ncol + 1) & "列目)  "

                        If astVal = "" Then
                            PO_ErrMsg = astMsg & "が指定されていません"
                            Exit Try
                        End If

                        ' The index is kept so the product's KAZEI_URICD can decide whether
                        ' tax-included prices are derived.
                        blnExist = False
                        For idx As Integer = 0 To m_lstHin.Count - 1
                            If m_lstHin(idx).CD.Trim() = astVal Then
                                intHin = idx
                                blnExist = True
                                Exit For
                            End If
                        Next
                        If Not blnExist Then
                            PO_ErrMsg = astMsg & "に未登録のコードが指定されています     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.HIN_CD = astVal


                        '----------------------------------------------
                        'レコード存在チェック
                        '----------------------------------------------
                        m_existMyRec = False
                        ' The lookup uses the TOKSK_CD already stored in PO_Struct, so the
                        ' customer code column has to come before the product code column in the
                        ' layout for this check to use the line's customer. A return of 0 means
                        ' the row exists, -150 means it does not, and any other value is a
                        ' failure.
                        lngSubRet = m_clsTokskTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        If lngSubRet = 0 Then
                            m_existMyRec = True
                            ' For an existing row, the stored record is loaded into PO_Struct.
                            ' Price columns processed after this one then overwrite the loaded
                            ' prices.
                            lngSubRet = m_clsTokskTnk.GetOneTokskTnk(PO_Struct.TOKSK_CD, PO_Struct.HIN_CD, PO_Struct, PO_ErrMsg)
                            If lngSubRet < 0 Then
                                'ERROR
                                Exit Try
                            End If
                        ElseIf lngSubRet = -150 Then
                            m_existMyRec = False
                        Else
                            'ERROR
                            Exit Try
                        End If

                    Case MyId.URI_TNK_NUKI

                        astMsg = "[販売]売上単価(税抜)" & " (" & CStr(ncol + 1) & "列目) "

                        ' IsNumeric rejects empty values, so every configured price column is
                        ' required. The range 0 to 999999999 is inclusive: -1 or 1000000000 is
                        ' rejected.
                        If IsNumeric(astVal) = False Then
                            PO_ErrMsg = astMsg & "が数値ではありません     値 = " & astVal
                            Exit Try
                        End If
                        If CDec(astVal) < 0 Or CDec(astVal) > 999999999D Then
                            PO_ErrMsg = astMsg & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.URI_TNK_NUKI = CDec(astVal)

                    Case MyId.URI_TNK_KOMI

                        astMsg = "[販売]売上単価(税込)" & " (" & CStr(ncol + 1) & "列目) "

                        ' Same validation as the tax-excluded sales price.
                        If IsNumeric(astVal) = False Then
                            PO_ErrMsg = astMsg & "が数値ではありません     値 = " & astVal
                            Exit Try
                        End If
                        If CDec(astVal) < 0 Or CDec(astVal) > 999999999D Then
                            PO_ErrMsg = astMsg & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.URI_TNK_KOMI = CDec(astVal)

                    Case MyId.URI_TNK_NUKI_RENT

                        astMsg = "[ﾚﾝﾀﾙ]売上単価(税抜)" & " (" & CStr(ncol + 1) & "列目) "

                        ' Same validation as the sales prices, applied to the rental column.
                        If IsNumeric(astVal) = False Then
                            PO_ErrMsg = astMsg & "が数値ではありません     値 = " & astVal
                            Exit Try
                        End If
                        If CDec(astVal) < 0 Or CDec(astVal) > 999999999D Then
                            PO_ErrMsg = astMsg & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.URI_TNK_NUKI_RENT = CDec(astVal)

                    Case MyId.URI_TNK_KOMI_RENT

                        astMsg = "[ﾚﾝﾀﾙ]売上単価(税込)" & " (" & CStr(ncol + 1) & "列目) "

                        If IsNumeric(astVal) = False Then
                            PO_ErrMsg = astMsg & "が数値ではありません     値 = " & astVal
                            Exit Try
                        End If
                        If CDec(astVal) < 0 Or CDec(astVal) > 999999999D Then
                            PO_ErrMsg = astMsg & "が範囲外です(指定可能範囲　0～" & CStr(999999999D) & ")     値 = " & astVal
                            Exit Try
                        End If

                        PO_Struct.URI_TNK_KOMI_RENT = CDec(astVal)

                    ' Reached for any layout entry outside the known kinds, including ListEnd.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try
                End Select
            Next

            '税込単価の指定がない場合は税抜単価から算出する
            If m_existIdNuki = True And m_existIdKomi = False And m_lstHin(intHin).KAZEI_URICD = "A2" Then
                PO_Struct.URI_TNK_KOMI = CDec(FK01_RoundDecimal(PO_Struct.URI_TNK_NUKI * (100 + m_zeiritA2) / 100, gKetaTANKA_SYOSU_DISP, m_lstToksk(intToksk).KNG_HSU_FL))
            End If

            ' Same derivation for the rental pair, with the same rate and rounding.
            If m_existIdNukiRent = True And m_existIdKomiRent = False And m_lstHin(intHin).KAZEI_URICD = "A2" Then
                PO_Struct.URI_TNK_KOMI_RENT = CDec(FK01_RoundDecimal(PO_Struct.URI_TNK_NUKI_RENT * (100 + m_zeiritA2) / 100, gKetaTANKA_SYOSU_DISP, m_lstToksk(intToksk).KNG_HSU_FL))
            End If

            ' Both branches stamp MNT_YMD and INPMAN from the server time and the current user.
            ' TRK_YMD is set only for new rows, so an existing row keeps the value loaded by
            ' GetOneTokskTnk.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            lngRet = 0

        Catch ex As Exception
            Dim astTrace As New StackTrace()
            Dim astFrame As StackFrame = astTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & astFrame.GetMethod().ReflectedType.ToString & vbCrLf & astFrame.GetMethod().Name
        End Try

        Return lngRet

    End Function

    ''' <summary>マスタレコードを更新する</summary>
    ''' <param name="PI_Struct">取り込みレコード</param>
    ''' <param name="PO_ErrMsg">ユーザーへの表示文</param>
    ''' <returns>0=エラーなし、0以外=エラーあり</returns>
    Private Function Kousin(ByRef PI_Struct As CLS_M54_TokskTnk.gtypTokskTnk, ByRef PO_ErrMsg As String) As Integer

        Dim lngRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' This branch relies on m_existMyRec from the CheckDataLine call for this same line; a
            ' counter increases only after a successful write.
            If m_existMyRec = False Then
                If m_clsTokskTnk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_insCnt += 1
            Else
                If m_clsTokskTnk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_updCnt += 1
            End If

            lngRet = 0

        Catch ex As Exception
            Dim astTrace As New StackTrace()
            Dim astFrame As StackFrame = astTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & astFrame.GetMethod().ReflectedType.ToString & vbCrLf & astFrame.GetMethod().Name
        End Try

        Return lngRet

    End Function

    ''' <summary>インポート項目をListViewに表示する</summary>
    ''' <param name="PO_ListView">インポート項目の表示先</param>
    ''' <param name="PO_ErrMsg">ユーザーへの表示文</param>
    ''' <returns>0=エラーなし、0以外=エラーあり</returns>
    Public Function SetListTokskTnkItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer

        Dim lngRet As Integer = -255

        Try
            PO_ErrMsg = ""
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' The list is cleared first so repeated calls do not duplicate items.
            PO_ListView.Items.Clear()

            ' Iterates every MyId value below ListEnd. The two code kinds are skipped with
            ' Continue For, so only the four price columns are offered.
            For idx As Integer = 0 To MyId.ListEnd - 1
                Dim astLvItm As New ListViewItem

                Select Case idx

                    Case MyId.URI_TNK_NUKI
                        astLvItm.Text = "[販売]売上単価(税抜)"
                        ' The tooltip starts empty, so each tip begins with a line break followed
                        ' by the accepted format and range, which match the checks in
                        ' CheckDataLine.
                        astLvItm.ToolTipText &= vbCrLf & "数値を指定"
                        astLvItm.ToolTipText &= vbCrLf & "0～" & CStr(999999999D)

                    Case MyId.URI_TNK_KOMI
                        astLvItm.Text = "[販売]売上単価(税込)"
                        astLvItm.ToolTipText &= vbCrLf & "数値を指定"
                        astLvItm.ToolTipText &= vbCrLf & "0～" & CStr(999999999D)

                    Case MyId.URI_TNK_NUKI_RENT
                        astLvItm.Text = "[ﾚﾝﾀﾙ]売上単価(税抜)"
                        astLvItm.ToolTipText &= vbCrLf & "数値を指定"
                        astLvItm.ToolTipText &= vbCrLf & "0～" & CStr(999999999D)

                    Case MyId.URI_TNK_KOMI_RENT
                        astLvItm.Text = "[ﾚﾝﾀﾙ]売上単価(税込)"
                        astLvItm.ToolTipText &= vbCrLf & "数値を指定"
                        astLvItm.ToolTipText &= vbCrLf & "0～" & CStr(999999999D)

                    Case MyId.TOKSK_CD
                        '得意先CD
                        Continue For

                    Case MyId.HIN_CD
                        '商品CD
                        Continue For
                End Select

                ' Tag holds the MyId value as an Integer, which is how a selected item maps back
                ' to a column kind.
                astLvItm.Tag = idx
                PO_ListView.Items.Add(astLvItm)
            Next

            lngRet = 0

        Catch ex As Exception
            Dim astTrace As New StackTrace()
            Dim astFrame As StackFrame = astTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & astFrame.GetMethod().ReflectedType.ToString & vbCrLf & astFrame.GetMethod().Name
        End Try

        Return lngRet

    End Function

End Module
