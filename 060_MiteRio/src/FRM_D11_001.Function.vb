' Helpers for a sales-entry form that look up stock figures for a warehouse and item and open
' lookup dialogs for slip and order numbers. CalcSoukoAvgTnk and CalcGenZaiko both start from the
' warehouse stock record and add the movement totals from FK11.GetRuikeiSum. CalcGenZaiko also
' calls GetMeisaiUriSur to subtract quantities already typed into the spd1_Main grid. All three
' read form state (m_Mode, m_UriOld, m_SpdInfo, m_GamenKyoka). They return 0 on success, -150 for
' a blank code and -255 otherwise, with any message in a ByRef string. The two ShowSansyo
' functions build column styles and row data for FK05.ShowSansyo and return the chosen index.
Imports System.Data.SqlClient

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports CtypeClass = GrapeCity.Win.Editors
Imports Spd = FarPoint.Win.Spread           '型名の短縮形定義

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    '定数宣言 
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    '変数宣言
    '----------------------------------------------------------------------

#Region "データ検索処理"

    ''' <summary>
    ''' 原価算出のため、当月の商品の倉庫別平均単価を得る
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_TaxProcFl">税処理フラグ
    ''' 税込   ：0) tpKOMI
    ''' 税抜   ：1) tpNUKI
    ''' 非課税 ：2) tpHIKAZEI
    ''' </param>
    ''' <param name="PI_Zeirit">入力された税率</param>
    ''' <param name="PI_GenkaKjnYmd">当月の開始年月日</param>
    ''' <param name="PO_SoukoAvgTnk">倉庫別平均単価</param>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0=正常
    ''' -150=倉庫コードまたは商品コードが未入力
    ''' -255=エラー</returns>
    ''' <remarks></remarks>
    Private Function CalcSoukoAvgTnk(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String _
                             , ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, PI_Zeirit As Integer, ByVal PI_GenkaKjnYmd As String _
                             , ByRef PO_SoukoAvgTnk As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim wFncRtn As Integer

        '倉庫残高テーブル
        Dim wZaIn As FKDef.genmZaikoYouhi
        ' The result starts at -255, so every Exit Try and every exception returns failure. Only
        ' the final assignment in the success branch changes it to 0.
        Dim wRtn As Integer = -255
        Dim wM53 As New FK11.gtypFK11ZaikoM
        Dim wSum As New FK11.gtypFK11RuikeiSum
        Dim wSur As Decimal
        Dim wDataNo As Integer = 0

        Try
            ' The outputs are reset first, so a caller that gets -150 or -255 still sees a zero
            ' price and, unless a later step sets one, an empty message.
            PO_SoukoAvgTnk = 0
            PO_ErrMsg = ""

            ' Trimming makes codes that are only spaces count as blank, so they are rejected with
            ' -150 before any read.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                wRtn = -150
                Exit Try
            End If

            '倉庫在庫からデータ取得
            wFncRtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, wM53, wZaIn, PO_ErrMsg)
            ' Only read results 0 and 15 go on to the calculation. Any other code leaves the
            ' result at -255 and keeps whatever message the read placed in PO_ErrMsg.
            Select Case wFncRtn
                Case 0, 15


                    ' In the two Add modes the data number stays 0. In every other mode the data
                    ' number of the loaded record in m_UriOld is passed to GetRuikeiSum.
                    Select Case m_Mode
                        Case MyMode.Add_1, MyMode.Add_2
                        Case Else
                            wDataNo = m_UriOld.DATA_NO
                    End Select

                    ' Totals cover the span from the stock record's ST_KAZN_YMD to the given
                    ' start-of-month date. The last flag is True here and False in CalcGenZaiko;
                    ' apart from the end date, that is the only difference between the two calls.
                    wFncRtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, wM53.ST_KAZN_YMD, PI_GenkaKjnYmd, wSum, PO_ErrMsg, "5", wDataNo, True, True)
                    If wFncRtn < 0 Then
                        Exit Try
                    End If

                    ' Only an exactly zero combined quantity is guarded; it gives a price of 0 and
                    ' avoids division by zero. Otherwise the price is (base amount without tax +
                    ' ZEIOFF total) / (base quantity + SUR total). For example, 10 units worth
                    ' 10000 plus 5 units worth 6000 gives 16000 / 15 = 1066.666…
                    If wM53.ST_KAZN_SUR + wSum.SUR = 0 Then
                        wSur = 0
                    Else
                        '単価計算
                        wSur = (wM53.ST_KAZN_KIN_NUKI + wSum.ZEIOFF) / (wM53.ST_KAZN_SUR + wSum.SUR)
                    End If
                    ' The quotient is rounded to FK01.gKetaTANKA_SYOSU_CALC decimal places with
                    ' the UpDown rounding kind. The rounded value is what the caller receives.
                    wSur = Com07.COM07_RoundDecimal(wSur, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)
                    PO_SoukoAvgTnk = wSur

                    wRtn = 0

            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message holds the exception text
            ' followed by the class and method names.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return wRtn

    End Function

    ''' <summary>
    ''' 売上入力時の原価算出のため、現在庫を得る
    '''  入力画面の”現在庫”を返すための関数
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_KjnYmd">基準年月日</param>
    ''' <returns>0=正常,-150=倉庫コードまたは商品コードが未入力,-255=エラー</returns>
    ''' <remarks></remarks>
    Private Function CalcGenZaiko(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String _
                             , ByVal PI_KjnYmd As String _
                             , ByRef PO_GenZaiko As typGenZaiko _
                             , ByRef PO_ErrMsg As String) As Integer

        Dim wFncRtn As Integer

        '倉庫残高テーブル
        Dim wZaIn As FKDef.genmZaikoYouhi
        Dim wRtn As Integer = -255
        Dim wM53 As New FK11.gtypFK11ZaikoM
        Dim wSum As New FK11.gtypFK11RuikeiSum
        Dim wDataNo As Integer = 0
        Dim wUriSur As Decimal = 0

        Try
            PO_ErrMsg = ""
            ' The whole output structure is reset, so its fields read as initialized whenever the
            ' function returns early or fails.
            PO_GenZaiko.Initialize()
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                wRtn = -150
                Exit Try
            End If

            '倉庫在庫からデータ取得
            wFncRtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, wM53, wZaIn, PO_ErrMsg)

            Select Case wFncRtn
                Case 0, 15
                    ' The minimum and maximum stock levels are copied before the movement and grid
                    ' steps. They stay filled even if a later step fails and the result remains
                    ' -255.
                    PO_GenZaiko.SaiteiZai = wM53.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = wM53.SAIDAI_ZAI

                    Select Case m_Mode
                        Case MyMode.Add_1, MyMode.Add_2
                        Case Else
                            wDataNo = m_UriOld.DATA_NO
                    End Select

                    ' Movements are summed up to the reference date PI_KjnYmd, with the last flag
                    ' False.
                    wFncRtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, wM53.ST_KAZN_YMD, PI_KjnYmd, wSum, _
                           PO_ErrMsg, "5", wDataNo, True, False)
                    If wFncRtn < 0 Then
                        Exit Try
                    End If

                    ' Quantities already entered in the grid for the same warehouse and item are
                    ' taken from the SUR total. This makes the stock figure reflect rows on screen
                    ' that are not yet saved.
                    wFncRtn = GetMeisaiUriSur(PI_SoukoCd, PI_HinCd, wUriSur, PO_ErrMsg)
                    If wFncRtn < 0 Then
                        Exit Try
                    End If

                    wSum.SUR -= wUriSur

                    ' Example: base quantity 100, SUR total -20 and 5 units entered in the grid
                    ' give 100 + (-20 - 5) = 75.
                    PO_GenZaiko.JituSur = wM53.ST_KAZN_SUR + wSum.SUR

                    wRtn = 0

            End Select


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return wRtn
    End Function

    ''' <summary>
    ''' Adds up the field-9 quantity of each grid record that is not flagged in field 0, whose
    ''' warehouse (field 32) and item (field 4) equal the trimmed arguments, and whose field-31
    ''' value is not 512, 522, 532 or 590. The grid values are compared exactly as stored, without
    ''' trimming.
    ''' </summary>
    Private Function GetMeisaiUriSur(ByVal PI_SoukoCd As String, PI_HinCd As String _
                                    , ByRef PO_UriSur As Decimal _
                                    , ByRef PO_ErrMsg As String) As Integer
        Dim wRtn As Integer = -255

        Dim wMaxRow As Integer
        Dim wRow As Integer
        Dim wMeisaiNo As String
        Dim wKakoSoukoCd As String = ""
        Dim wKakoHinCd As String
        Dim wUr As Decimal = Decimal.Zero

        Try
            PO_ErrMsg = ""
            PO_UriSur = Decimal.Zero

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' When row adding is allowed, the last record's block of DanSuu rows is left out of
            ' the scan.
            wMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                wMaxRow = wMaxRow - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' Each record spans DanSuu rows, so the loop moves one record at a time, and each
                ' Fld entry gives a row offset (Dan) and a column (Retu) within the record.
                ' Example: with DanSuu 2, 10 rows and RowAdd on, wMaxRow is 7 and the loop visits
                ' rows 0, 2, 4 and 6. Rows 8 and 9 are skipped.
                For wRow = 0 To wMaxRow - .DanSuu + 1 Step .DanSuu
                    Dim wDelete As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, wRow + .Fld(0).Dan, .Fld(0).Retu)
                    wMeisaiNo = SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(31).Dan, .Fld(31).Retu)
                    wKakoSoukoCd = SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(32).Dan, .Fld(32).Retu)
                    wKakoHinCd = SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(4).Dan, .Fld(4).Retu)

                    If wDelete = False AndAlso wKakoSoukoCd = PI_SoukoCd AndAlso wKakoHinCd = PI_HinCd AndAlso wMeisaiNo <> "512" _
                        AndAlso wMeisaiNo <> "522" AndAlso wMeisaiNo <> "532" _
                        AndAlso wMeisaiNo <> "590" Then

                        wUr += SpdComm.GetCellValue_Decimal(spd1_Main, wRow + .Fld(9).Dan, .Fld(9).Retu)

                    End If

                Next

            End With

            ' The total is published only after the whole scan succeeds. If an exception occurs,
            ' PO_UriSur stays at the zero set on entry.
            PO_UriSur = wUr
            wRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return wRtn
    End Function

    ''' <summary>
    ''' 伝票No検索画面表示
    ''' </summary>
    ''' <param name="PI_DataLst">売上データ</param>
    ''' <param name="PO_SelIdx">選択したテーブル明細のIDX</param>
    ''' <returns>0:選択,-255:キャンセル・エラー</returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd), _
                                        ByRef PO_SelIdx As Integer) As Integer
        Dim wRtn As Integer = -255
        Dim wErrMsg As String = ""
        Dim styles As New FK05.gtypFK05ColStyles
        Dim datas As New List(Of FK05.gtypFK05Data)
        Dim cdata As FK05.gtypFK05Data = Nothing
        Dim i As Integer

        Try
            ' The selection index is 0 unless the dialog sets it, and the result stays -255 unless
            ' the dialog returns 0.
            PO_SelIdx = 0

            styles.Initialize()
            ' The first three columns are frozen so they stay visible while the wider name columns
            ' scroll.
            styles.FrozenColCnt = 3

            With styles.Col_0
                .Title = "データNo"
                .HAlign = Spd.CellHorizontalAlignment.Right
                ' A width of 0 keeps the data number in the row data but takes up no space on
                ' screen.
                .Width = 0
                .Visible = True
            End With
            With styles.Col_1
                .Title = "伝票No"
                .HAlign = Spd.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With styles.Col_2
                .Title = "売上日"
                .HAlign = Spd.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With styles.Col_3
                .Title = "計上"
                .HAlign = Spd.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With styles.Col_4
                .Title = "受注No"
                .HAlign = Spd.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With styles.Col_5
                .Title = "件名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With styles.Col_6
                .Title = "得意先略名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With styles.Col_7
                .Title = "納入先名１"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With styles.Col_8
                .Title = "担当者略名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            ' Rows are added in the same order as PI_DataLst.
            With datas
                .Clear()
                For i = 0 To PI_DataLst.Count - 1
                    ' cdata is a structure, since Initialize is called on it without New. Each Add
                    ' stores a copy, so clearing and reusing it on the next pass does not change
                    ' rows already added.
                    cdata.Initialize()
                    cdata.Fld_0 = CStr(PI_DataLst(i).DATA_NO)
                    cdata.Fld_1 = CStr(PI_DataLst(i).DEN_NO)
                    cdata.Fld_2 = PI_DataLst(i).DEN_YMD
                    ' Only 8-character dates are converted to the slash format. Values of any
                    ' other length, including empty ones, are shown unchanged.
                    If cdata.Fld_2.Length = 8 Then
                        cdata.Fld_2 = Com06.ToYMDFormat(cdata.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' The posted column shows ■ when KEIJO_FL is Sumi and □ for every other value.
                    If PI_DataLst(i).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        cdata.Fld_3 = "■"
                    Else
                        cdata.Fld_3 = "□"
                    End If
                    cdata.Fld_4 = PI_DataLst(i).JYU_NO
                    cdata.Fld_5 = PI_DataLst(i).KENMEI
                    cdata.Fld_6 = PI_DataLst(i).TOKSK_RM
                    cdata.Fld_7 = PI_DataLst(i).NOUNYU_NM1
                    cdata.Fld_8 = PI_DataLst(i).TAN_RM

                    .Add(cdata)
                Next
            End With

            ' A nonzero return from the dialog leaves the result at -255 and shows no message box,
            ' because wErrMsg is set only in Catch.
            If FK05.ShowSansyo(Me, "伝票No", styles, datas, PO_SelIdx) <> 0 Then
                Exit Try
            End If

            wRtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Finally shows the warning only when an exception message was captured. Cancelling
            ' the dialog is silent.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return wRtn
    End Function

    ''' <summary>
    ''' 受注No検索画面表示
    ''' </summary>
    ''' <param name="PI_DataLst">受注データ</param>
    ''' <param name="PO_SelIdx">選択したテーブル明細のIDX</param>
    ''' <returns>0:選択,-255:キャンセル・エラー</returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd), _
                                        ByRef PO_SelIdx As Integer) As Integer
        Dim wRtn As Integer = -255
        Dim wErrMsg As String = ""
        Dim styles As New FK05.gtypFK05ColStyles
        Dim datas As New List(Of FK05.gtypFK05Data)
        Dim cdata As FK05.gtypFK05Data = Nothing
        Dim i As Integer

        Try
            PO_SelIdx = 0

            styles.Initialize()
            ' The same layout as the slip dialog is used, with the first three columns frozen and
            ' the hidden zero-width data-number column first.
            styles.FrozenColCnt = 3

            With styles.Col_0
                .Title = "データNo"
                .HAlign = Spd.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With styles.Col_1
                .Title = "受注No"
                .HAlign = Spd.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With styles.Col_2
                .Title = "見積No"
                .HAlign = Spd.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With styles.Col_3
                .Title = "受注日"
                .HAlign = Spd.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With styles.Col_4
                .Title = "件名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With styles.Col_5
                .Title = "開始日"
                .HAlign = Spd.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With styles.Col_6
                .Title = "得意先略名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With styles.Col_7
                .Title = "納入先名１"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With styles.Col_8
                .Title = "担当者略名"
                .HAlign = Spd.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With datas
                .Clear()
                For i = 0 To PI_DataLst.Count - 1
                    cdata.Initialize()
                    ' The hidden first column carries JDATA_NO. The order number goes in the
                    ' second column and the estimate number in the third.
                    cdata.Fld_0 = CStr(PI_DataLst(i).JDATA_NO)
                    cdata.Fld_1 = PI_DataLst(i).JYU_NO
                    cdata.Fld_2 = PI_DataLst(i).MIT_NO
                    cdata.Fld_3 = PI_DataLst(i).DEN_YMD
                    ' Both the order date and the start date are converted only when they are
                    ' exactly 8 characters long.
                    If cdata.Fld_3.Length = 8 Then
                        cdata.Fld_3 = Com06.ToYMDFormat(cdata.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    cdata.Fld_4 = PI_DataLst(i).KENMEI
                    cdata.Fld_5 = PI_DataLst(i).START_YMD
                    If cdata.Fld_5.Length = 8 Then
                        cdata.Fld_5 = Com06.ToYMDFormat(cdata.Fld_5, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    cdata.Fld_6 = PI_DataLst(i).TOKSK_RM
                    cdata.Fld_7 = PI_DataLst(i).NOUNYU_NM1
                    cdata.Fld_8 = PI_DataLst(i).TAN_RM

                    .Add(cdata)
                Next
            End With

            ' As in the slip lookup, cancelling or a dialog error returns -255 without a message.
            ' Only exceptions caught here reach the message box.
            If FK05.ShowSansyo(Me, "受注No", styles, datas, PO_SelIdx) <> 0 Then
                Exit Try
            End If

            wRtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return wRtn
    End Function

#End Region

End Class
