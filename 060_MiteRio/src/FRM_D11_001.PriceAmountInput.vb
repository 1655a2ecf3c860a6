' Recalculates the dependent cells of one detail line in spd1_Main after an input cell changes. A
' line is a block of m_SpdInfo.DanSuu spread rows starting at PI_FirstRow, and field n of the line
' sits at row offset .Fld(n).Dan and column .Fld(n).Retu. Changes flow forward through a chain:
' fields 20 and 60 give the quantity in field 9; field 9 feeds the sale amount (14 to 15, then the
' tax split into 36 and 37) and the cost amount (12 to 13, then 38 and 39). A tax code in field 34
' resets the rate in field 35 and reruns both splits, and a period end date looks up a period unit
' price for field 14. Each step writes its result with a change flag and calls the next step only
' when the stored value actually changed, while PI_RefreshTotal decides whether RefreshTotal runs.
' Every method traps exceptions from its own body and shows them in a message box, so they do not
' reach the caller.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '=======================================================================================
    '　構造体宣言
    '=======================================================================================
    'スプレッドの構成情報（入力領域）

    '対象データ情報

    '得意先情報

    '消費税率マスタ

    '期間単価価

    '伝区マスタ用配列

    '基準日情報

    '売上単価取得用構造体(FK08）

    '================================================================================================
    '構成部品の計算
    '基本的に一件ずつ、SpdInput_OLEDragDrop 以外からしかコールしない
    '================================================================================================
    Private Sub SpdInput_On_Kousei_Sur(PI_FirstRow As Integer _
                            , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '計算値
        Dim WK_KOS_SUT As Decimal           '数量（構成品数？数量？）
        Dim WK_SUR As Decimal               'SUR数量

        ' Set by SetCellValue_Decimal to show whether the value written differs from the one
        ' already in the cell; it gates the downstream recalculation.
        Dim WK_CHANGE As Boolean = False


        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)
                WK_KOS_SUT = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu)
                ' The SUR count times the quantity in field 60, rounded to the digit count
                ' FK01.gKetaSUR_SYOSU_CALC in UpDown mode; for example, 4 times 3 gives 12, which
                ' becomes field 9.
                WK_KOS_SUT = Com07.COM07_RoundDecimal(WK_KOS_SUT * WK_SUR, FK01.gKetaSUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)

                'SURの総数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WK_KOS_SUT, WK_CHANGE)

                '数量が変わった場合、売上金額と原価金額を再計算
                If WK_CHANGE = True Then
                    ' Field 9 drives both the sale amount and the cost amount, so both chains
                    ' rerun. False stops them from refreshing totals, because this method does
                    ' that once below.
                    Call SpdInput_On_Tanka(PI_FirstRow, False)
                    Call SpdInput_On_GenTanka(PI_FirstRow, False)
                End If


                'スプレッド再表示
                If PI_RefreshTotal Then
                    ' Only totals are refreshed here. The amounts that are computed from field 9
                    ' are recalculated above, without their own refresh, when field 9 changes.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With


            ' Exit Sub still passes through Finally, where the empty message means nothing is
            ' shown.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the error was trapped.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name


        Finally
            ' Reached on both the normal and the error path; only a non-empty message produces a
            ' dialog, and the method then returns normally to its caller.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================================================
    '消費税コード
    '基本的に一件ずつ、SpdInput_OLEDragDrop 以外からしかコールしない
    '================================================================================================
    Private Sub SpdInput_On_Kazei(PI_FirstRow As Integer _
                            , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""
        Dim WK_KAZEI_CODE As String
        ' Held as an Integer, so the rate stored in field 35 is a whole number.
        Dim WK_KAZEI_RATE As Integer
        Dim WK_CHANGE As Boolean = False


        Try

            '消費税を再計算する
            With m_SpdInfo
                WK_KAZEI_CODE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu)
                ' Blanks around the code in the cell are removed so they do not affect the lookup.
                WK_KAZEI_CODE = Trim(WK_KAZEI_CODE)

                ' Looks up the rate for this code in m_KazeiAll as of the tax reference date
                ' m_KjnDate.TaxKjnYmd.
                WK_KAZEI_RATE = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WK_KAZEI_CODE, m_KjnDate.TaxKjnYmd)

                '消費税率を再セット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, WK_KAZEI_RATE, WK_CHANGE)

                '消費税率を再計算した場合
                If WK_CHANGE = True Then

                    '原価を再計算
                    Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)

                    '金額の再計算
                    Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
                End If

                'スプレッド再表示
                If PI_RefreshTotal Then
                    ' With PI_RefreshTotal True and a changed rate, the totals are refreshed
                    ' inside SpdInput_On_Genka and SpdInput_On_Kin as well as here.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name


        Finally
            ' As in the other handlers, any trapped error is reported here and not rethrown.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '================================================================================================
    '期間の開始日、期間の終了日、もしくは、期間区分が確定した場合の、金額と単価の再計算
    '================================================================================================
    Private Sub SpdInput_On_MeiEndYmd(PI_FirstRow As Integer _
                                , Optional PI_RefreshTotal As Boolean = True _
                                , Optional PI_ResetTnk As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '処理対象行の値を退避
        Dim WK_DENKU_CODE As String
        Dim WK_ITEM_CODE As String
        Dim WK_TANKA As Decimal
        Dim WK_MEI_END_YMD As String                '明細終了日（入力されているもの、もしくは基準日終了日）
        Dim WK_MEI_END_YMD_FR As String             '明細終了日（入力されているもの、もしくは基準日開始日）
        Dim WK_DenkuIdx As Integer                  '伝区マスタ配列の何件目か          

        'その他作業変数
        Dim WK_KikanHItbl_Tnk_Idx As Integer        '期間区分単価配列の何件目か 
        Dim WK_KikanKbn_meiSed As Integer           '期間区分:明細設定
        Dim WK_KikanTnk As Integer                  '期間単価の位置
        Dim WK_KikanTnk_Kb As String                '期間単価区分

        '戻り値(発生フラグ)
        Dim WK_CHANGE As Boolean = False
        ' The period unit price that goes into field 14; it stays 0 on the hand-set branch.
        Dim WK01_Tanka As Decimal                   '売上単価（内部保持形式）

        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_DENKU_CODE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)
                ' Position of this line's slip-class code in m_DenkuUri; that entry's TANKA_FUGO
                ' later sets the sign of the looked-up price.
                WK_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, WK_DENKU_CODE)
                WK_ITEM_CODE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                WK_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                WK_MEI_END_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                ' Field 58 selects the branch below: 2 copies the period price class from an
                ' earlier line, and any other value looks it up in the period price list.
                WK_KikanKbn_meiSed = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu)
                ' Cleared so that field 21 is written empty whenever no branch supplies a class.
                WK_KikanTnk_Kb = ""

                ' The period end is the line's own end date, else the header end-date box, and
                ' falls back to the reference start date when both are empty, so start and end
                ' passed to the lookup are then the same date.
                WK_MEI_END_YMD_FR = If(WK_MEI_END_YMD <> "", WK_MEI_END_YMD, txtKikanEndYmd.Text)
                If WK_MEI_END_YMD_FR = "" Then
                    WK_MEI_END_YMD_FR = m_KjnDate.StartYmd
                End If

                '期間区分が明細の指定の場合
                If WK_KikanKbn_meiSed = 2 Then
                    ' A hand-set line takes no price from the master, so field 14 becomes 0 when
                    ' PI_ResetTnk is True.
                    WK01_Tanka = 0
                    'もし件数が変わるようなら。DspKkanHIについても考慮が必要。                    
                    If (m_KjnDate.StartYmd.Trim = "" Or WK_MEI_END_YMD_FR.Trim = "") Then
                        ' Without both a reference start date and an end date no period applies,
                        ' so the class is left empty.
                        WK_KikanHItbl_Tnk_Idx = 0
                        WK_KikanTnk = 0
                        WK_KikanTnk_Kb = ""
                    Else
                        'マスタではなくデータ行をもとに単価をセットする。
                        Dim i As Integer
                        ' Walks back one line block at a time from the line above toward row 0;
                        ' for example, with DanSuu 2 and PI_FirstRow 6 it checks rows 4, 2 and 0.
                        ' For PI_FirstRow 0 the start is negative, the loop does not run, and the
                        ' class stays empty.
                        For i = PI_FirstRow - m_SpdInfo.DanSuu To 0 Step -m_SpdInfo.DanSuu

                            '期間区分
                            '   1 : ｹ-ｽ,芯地等の期間単価先頭行に設定
                            '   2 : 明細毎に設定する(マニュアルによる入力),+ｹ-ｽ,芯地含む
                            If SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(58).Dan, .Fld(58).Retu) = 1 Then            '期間区分：１の場合、２型の単価取得otherHin
                                '期間区分単価
                                WK_KikanTnk_Kb = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(21).Dan, .Fld(21).Retu)
                                ' The nearest earlier line with class 1 wins, so a hand-set line
                                ' takes the class of the group it follows.
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' Finds the list entry for the item over the period from the reference start
                    ' date to the resolved end date. A non-zero return leaves here with fields 21
                    ' and 14 untouched, and Finally shows WK_ERR_MSG if it is non-empty.
                    If GetMatchIdxFromKikanTnkLst(WK_ITEM_CODE _
                                                  , m_KjnDate.StartYmd, WK_MEI_END_YMD_FR _
                                                  , WK_KikanHItbl_Tnk_Idx, WK_KikanTnk, WK_KikanTnk_Kb _
                                                  , WK_ERR_MSG _
                                                  , False) <> 0 Then Exit Sub
                    '期間区分単価を単価に設定する
                    Call FK08.GetUriTnk_Rental(m_FK08UriTnkArg, WK_ITEM_CODE, m_KikanTnk(WK_KikanHItbl_Tnk_Idx).KikanTnkLst, WK_KikanTnk, WK01_Tanka, FKDef.genmKakerituYouhi.NotNeed)
                    ' The price is made positive, then takes its sign from the slip class; for
                    ' example, 1200 with a TANKA_FUGO of -1 gives -1200.
                    WK01_Tanka = Math.Abs(WK01_Tanka) * m_DenkuUri(WK_DenkuIdx).TANKA_FUGO
                End If
                ' Field 21 is overwritten even when PI_ResetTnk is False, and its change is not
                ' tracked.
                Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, WK_KikanTnk_Kb, False)

                ' Passing False updates only the period class and keeps the unit price already in
                ' field 14.
                If PI_ResetTnk Then
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, WK01_Tanka, WK_CHANGE)
                    ' A new unit price reruns the sale amount chain with False, so the totals are
                    ' refreshed at most once, below.
                    If WK_CHANGE Then SpdInput_On_Tanka(PI_FirstRow, False)
                End If

                ' WK_CHANGE can be True only when PI_ResetTnk was True and field 14 changed, so a
                ' class-only update never refreshes the totals.
                If WK_CHANGE Then
                    'スプレッド再表示
                    If PI_RefreshTotal Then
                        Call RefreshTotal(PI_FirstRow)
                    End If
                End If

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name

        Finally
            ' Errors from the lookup and from the trapped exception both surface through this one
            ' dialog.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================================================
    'スプレッドの変更後の処理
    '   原価単価の入力(明細)
    '   原価単価に対する掛け率の計算
    '================================================================================================
    Private Sub SpdInput_On_GenTanka(PI_FirstRow As Integer _
                            , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '計算値
        Dim WK_SUURYOU As Decimal       '数量
        Dim WK_UriTNKA As Decimal       '売上単価

        Dim WK_GenKING As Decimal       '原価金額

        '戻り値(発生フラグ)
        Dim WK_CHANGE As Boolean = False


        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_SUURYOU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                ' AutoCalc_Genka takes the quantity from field 9, the unit price from field 12 and
                ' the customer's KNG_HSU_FL, and returns the amount written to field 13.
                WK_UriTNKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                'KNG_HSU_FL:掛け率区分
                AutoCalc_Genka(WK_SUURYOU, WK_UriTNKA, m_Toksk.KNG_HSU_FL, WK_GenKING)

                'データの再設定(金額)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, WK_GenKING, WK_CHANGE)

                ' This method has no refresh of its own; the totals refresh only inside
                ' SpdInput_On_Genka, and only when field 13 actually changed.
                If WK_CHANGE = True Then
                    '金額の再計算
                    Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            ' Names this method, not the caller, even when SpdInput_On_Kousei_Sur started the
            ' chain.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name


        Finally
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================================================
    'スプレッドの変更後の処理
    '   売上単価の入力
    '   売上単価に対する掛け率の計算
    '================================================================================================
    Private Sub SpdInput_On_Tanka(PI_FirstRow As Integer _
                            , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '計算値
        Dim WK_SUURYOU As Decimal       '数量
        Dim WK_UriTNKA As Decimal       '売上単価

        Dim WK_urIKING As Decimal       '売上金額

        '戻り値(発生フラグ)
        Dim WK_CHANGE As Boolean = False


        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_SUURYOU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                ' Field 14 holds the sale unit price; with the quantity from field 9 and
                ' KNG_HSU_FL, AutoCalc_Kin returns the sale amount for field 15.
                WK_UriTNKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)


                '売上単価の掛け率を再計算
                AutoCalc_Kin(WK_SUURYOU, WK_UriTNKA, m_Toksk.KNG_HSU_FL, WK_urIKING)

                'データの再設定
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, WK_urIKING, WK_CHANGE)

                ' As on the cost side, the totals refresh only through SpdInput_On_Kin and only
                ' when field 15 changed.
                If WK_CHANGE = True Then
                    '金額の再計算
                    Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name

        Finally
            ' A failure here is shown and swallowed, so a caller such as SpdInput_On_MeiEndYmd
            ' carries on with its own refresh.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================================================
    '   原価単価を計算して再設定
    '================================================================================================
    Private Sub SpdInput_On_Genka(PI_FirstRow As Integer _
                        , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '計算値
        Dim WK_GenKIN As Decimal            '原価金額
        Dim WK_ZeiKbn As Integer
        Dim WK_SYO As Decimal
        Dim WK_UCHI As Decimal

        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_GenKIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)


                WK_ZeiKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)


                ' No tax is split out of the cost amount: field 38 gets the amount unchanged and
                ' field 39 gets 0; for example, 5000 gives 5000 and 0.
                WK_SYO = WK_GenKIN          '税抜額
                WK_UCHI = 0                 '内消費税

                '39:原価金額

                'データ退避
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, WK_SYO, False)
                '40内消費額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, WK_UCHI, False)

                'スプレッド再表示
                If PI_RefreshTotal Then
                    ' Both cells are written without change tracking, so the totals refresh
                    ' whenever PI_RefreshTotal is True.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name


        Finally
            ' The handler mirrors the other handlers, so callers see no exception from this step.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================================================
    '   売上金額を計算して再設定
    '23/01/12 特税率Add strt
    '================================================================================================
    Private Sub SpdInput_On_Kin(PI_FirstRow As Integer _
                        , Optional PI_RefreshTotal As Boolean = True)

        'エラーコード
        Dim WK_ERR_MSG As String = ""

        '計算値
        Dim WK_URIAGE_KIN As Decimal       '売上金額
        Dim WK_KAZEI_RATE As Integer
        Dim WK_SYO As Decimal
        Dim WK_UCHI As Decimal

        Dim WK_HYOUJI As Decimal

        Try

            With m_SpdInfo
                'カーソル行の情報を退避
                WK_URIAGE_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                ' The rate comes from field 35 as last set by SpdInput_On_Kazei, so that cell must
                ' be current before this runs.
                WK_KAZEI_RATE = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)

                ' Both outputs start at 0 and are filled by AutoCalc_LineZei from the sale amount,
                ' the target's TAX_PROC_FL, the customer's TAX_HSU_FL and the rate.
                WK_SYO = 0                   '税抜額
                WK_UCHI = 0                  '内消費税      

                '金額を計算する
                '03/08 金額"に消費税が含まれる     
                AutoCalc_LineZei(WK_URIAGE_KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, WK_KAZEI_RATE, WK_SYO, WK_UCHI)

                WK_HYOUJI = WK_UCHI         '表示金額は消費税とする

                'データの再設定(金額)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, WK_SYO, False)

                ' Field 37 receives the tax contained in the amount; like field 36, it is written
                ' without change tracking because no later step in this chain depends on it.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, WK_UCHI, False)

                'スプレッド再表示
                If PI_RefreshTotal Then
                    ' This is the last link of the sale chain, so with PI_RefreshTotal True the
                    ' totals are refreshed here.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf _
                       & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name


        Finally
            ' Any trapped error is shown here, and the method returns normally.
            If WK_ERR_MSG <> "" Then
                MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
