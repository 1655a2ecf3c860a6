' Computes and displays slip totals from the detail grid spd1_Main, which holds one slip line per
' block of m_SpdInfo.DanSuu rows; summary lines, flagged in Fld(0), are skipped or left
' unnumbered. RefreshTotal resets m_BdTotal and g_TotalByZeirit, adds each line's amounts, and
' passes each line to AddToTotalByZeirit, which groups lines by tax rate and taxation code. It
' then calls CalcDenpyoZei to compute the rounded tax for each group before writing the labels.
' When the totals go out of range, RefreshTotal returns -100 and, if given a row, zeroes that row
' with ZeroClearWhenOverFlow and runs again. SpdReNumber renumbers the row headers, and
' SpdReplaceDenku_ForGenkakeFlChanging rewrites each line's code to match m_Target.GENKAKE_FL.
Option Strict On
Imports System.Math
Imports LornefenCommon

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"

#End Region

#Region "メンバー変数"

#End Region

#Region "サブルーチン"
    ''' <summary>
    ''' 説明   : 明細行に伝票行index番号を振り直す
    ''' 高速化 : [済]
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SpdReNumber()
        ' Msg stays empty unless an exception is caught, so the Finally block shows a dialog only
        ' on failure.
        Dim Msg               As String = ""
        Dim LastRow           As Integer
        Dim i                 As Integer
        Dim CurrentDenRow     As Integer = 0
        Dim IsSummary         As Boolean

        Try
            ' 行index
            LastRow = spd1_Main.RowCount - 1
            ' With RowAdd on, the last DanSuu rows form the entry block for a new line and are
            ' left out. For example, RowCount 10 and DanSuu 2 give LastRow 9 - 2 = 7.
            If m_GamenKyoka.RowAdd = True Then
                LastRow = LastRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The upper bound LastRow - DanSuu + 1 makes i the first row of the last complete
                ' block. With LastRow 7 and DanSuu 2, i takes 0, 2, 4 and 6, covering rows 0 to 7.
                For i = 0 To LastRow - .DanSuu + 1 Step .DanSuu
                    ' Each field sits at row offset Dan inside the block and at column Retu, so
                    ' the cell is addressed as block start plus Dan.
                    IsSummary = GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    ' A summary line gets a blank header and uses no number, so the lines normal,
                    ' summary, normal are shown as 1, blank, 2.
                    If IsSummary = True Then
                        spd1_Main.RowHeader.Cells(i, 0).Value = ""
                    Else
                        CurrentDenRow = CurrentDenRow + 1
                        spd1_Main.RowHeader.Cells(i, 0).Value = CurrentDenRow
                    End If
                Next
            End With

        Catch ex As System.Exception
            ' Frame 0 is this method itself, so the message names the declaring class and this
            ' method's name.
            Dim trace As New StackTrace()
            Dim frm As StackFrame = trace.GetFrame(0)
            Msg = ex.Message & Constants.vbCrLf & Constants.vbCrLf _
                & frm.GetMethod().ReflectedType.ToString() & Constants.vbCrLf _
                & frm.GetMethod().Name

        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    '''   現掛区分に応じて、明細の伝区を置き換える。
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時にシステムエラーメッセージが引き渡される</param>
    ''' <returns>0=正常終了、
    '''          -255=エラーまたはメソッド内で例外発生</returns>
    ''' <remarks></remarks>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging( _
        ByRef PO_ErrMsg As String _
    ) As Integer

        ' rtn stays -255 on every early Return and on an exception; it becomes 0 only after every
        ' block has been processed.
        Dim rtn               As Integer = -255
        Dim RowIdx            As Integer
        Dim LastRow           As Integer
        Dim Denku             As String
        Dim DenkuIdx          As Integer

        Try
            ' LastRow is not reduced for RowAdd here, so an entry block, if present, also goes
            ' through the code checks below.
            LastRow = spd1_Main.RowCount - 1
            With m_SpdInfo
                For RowIdx = 0 To LastRow - .DanSuu + 1 Step .DanSuu
                    Denku = GetCellValue_String(spd1_Main, RowIdx + .Fld(31).Dan, .Fld(31).Retu)
                    ' Codes form families that share a last digit, and the middle digit is chosen
                    ' from GENKAKE_FL: Cash gives 2, Mae gives 3, and anything else gives 1. For
                    ' example, "511" with Cash becomes "521", and "533" with another flag becomes
                    ' "513".
                    Select Case Denku
                        Case "510", "520", "530"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    Denku = "520"
                                Case FKDef.genmGenKakeFl.Mae
                                    Denku = "530"
                                Case Else
                                    Denku = "510"
                            End Select

                        Case "511", "521", "531"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    Denku = "521"
                                Case FKDef.genmGenKakeFl.Mae
                                    Denku = "531"
                                Case Else
                                    Denku = "511"
                            End Select

                        Case "512", "522", "532"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    Denku = "522"
                                Case FKDef.genmGenKakeFl.Mae
                                    Denku = "532"
                                Case Else
                                    Denku = "512"
                            End Select

                        Case "513", "523", "533"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    Denku = "523"
                                Case FKDef.genmGenKakeFl.Mae
                                    Denku = "533"
                                Case Else
                                    Denku = "513"
                            End Select

                        ' "590" and "591" keep their value, but they are still looked up and
                        ' written back with their name.
                        Case "591", "590"

                        ' Any other value, including an empty cell, stops the method. Blocks
                        ' already rewritten above stay changed.
                        Case Else
                            PO_ErrMsg = "システムエラーです。" & _
                                ControlChars.CrLf & _
                                "表示中の伝票の明細に予期しない伝区「" & _
                                Denku & "」が設定されています。"
                            Return rtn
                    End Select

                    ' -1 means the code has no record in m_DenkuUri, so no name can be written.
                    DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, Denku)
                    If DenkuIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & _
                            ControlChars.CrLf & _
                            "伝区マスタに伝区コード＝" & _
                            Denku & _
                            "のレコードがありません。"
                        Return rtn
                    End If

                    ' 現在の「伝区」明細セルがロックされていてもコードと名称をセットしなおす
                    SetCellValue_String(spd1_Main, RowIdx + .Fld(31).Dan, .Fld(31).Retu, Denku, False)
                    ' The name from the master record is written into Fld(3) so that the displayed
                    ' name matches the new code in Fld(31).
                    SetCellValue_String(spd1_Main, RowIdx + .Fld(3).Dan, .Fld(3).Retu, m_DenkuUri(DenkuIdx).DENKU_RM, False)
                Next
            End With

            rtn = 0

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frm As StackFrame = trace.GetFrame(0)
            ' No dialog is shown here; the message goes back through PO_ErrMsg with -255, and the
            ' caller shows it.
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf _
                & frm.GetMethod().ReflectedType.ToString() & Constants.vbCrLf _
                & frm.GetMethod().Name
        End Try

        Return rtn
    End Function


    ''' <summary>
    '''   スプレッド上の値から伝票合計項目をセットする。
    ''' </summary>
    ''' <param name="PI_FirstRow">オーバーフロー発生時に零クリアする行</param>
    ''' <returns>0=正常終了、
    '''          -100=項目あふれ、
    '''          -255=メソッド内で例外発生</returns>
    ''' <remarks></remarks>
    Private Function RefreshTotal( _
        Optional ByVal PI_FirstRow As Integer = -1 _
    ) As Integer

        ' rtn stays -255 only when a general exception is caught; the overflow paths set it to
        ' -100.
        Dim rtn                     As Integer = -255
        Dim Msg                     As String = ""
        Dim iCol                    As Integer

        Dim i                       As Integer
        Dim Zei_Flg                 As Integer

        Dim cellHinSyuBnr           As FKDef.genmHinSyuBnr
        Dim Genka                   As Decimal
        Dim cellKin                 As Decimal
        Dim cellZeirit              As Integer
        Dim cellZeiOffKin           As Decimal
        Dim cellZei                 As Decimal
        Dim cellLineFeeKin          As Decimal
        Dim cellSuryo               As Decimal

        Dim cellKazeiCd             As String
        Dim cellKazeiRm             As String

        Try
            ' 集計領域を初期化するのはどのような処理手順をとる場合でも必要
            With m_BdTotal
                .Initialize()
            End With
            ' The groups are rebuilt from scratch; without clearing them, AddToTotalByZeirit would
            ' add each line again onto the groups from an earlier call.
            g_TotalByZeirit.Clear()

            Dim LastRow As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                LastRow = LastRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The loop uses the same block stepping and RowAdd exclusion as SpdReNumber.
                For i = 0 To LastRow - .DanSuu + 1 Step .DanSuu

                    '　　　要約行の場合は処理しない
                    If GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu) = True Then
                        ' A summary line adds nothing to LineCnt or to any total, including the
                        ' tax-rate groups.
                        Continue For
                    End If

                    Dim CurKazeiCd  As String
                    ' The Fld(31) code, also the one rewritten in
                    ' SpdReplaceDenku_ForGenkakeFlChanging, decides only the JUR sign; the tax
                    ' grouping uses the Fld(34) code read below.
                    CurKazeiCd = GetCellValue_String(spd1_Main, _
                        i + m_SpdInfo.Fld(31).Dan, _
                        m_SpdInfo.Fld(31).Retu)

                    Dim DenkuRec  As String
                    DenkuRec = GetCellValue_String(spd1_Main, _
                        i + m_SpdInfo.Fld(40).Dan, _
                        m_SpdInfo.Fld(40).Retu)

                    iCol = GetCellValue_Integer(spd1_Main, _
                        i + m_SpdInfo.Fld(41).Dan, _
                        m_SpdInfo.Fld(41).Retu)
                    ' An integer that matches neither Hanbai nor Rent_Ikkatu falls to KIN_Other in
                    ' the Select below.
                    cellHinSyuBnr = CType(iCol, FKDef.genmHinSyuBnr)

                    Genka = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(13).Dan, _
                        m_SpdInfo.Fld(13).Retu)

                    cellKin = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(15).Dan, _
                        m_SpdInfo.Fld(15).Retu)

                    cellZeirit = GetCellValue_Integer(spd1_Main, _
                        i + m_SpdInfo.Fld(35).Dan, _
                        m_SpdInfo.Fld(35).Retu)

                    cellZeiOffKin = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(36).Dan, _
                        m_SpdInfo.Fld(36).Retu)

                    cellZei = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(37).Dan, _
                        m_SpdInfo.Fld(37).Retu)

                    cellLineFeeKin = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(52).Dan, _
                        m_SpdInfo.Fld(52).Retu)

                    cellSuryo = GetCellValue_Decimal(spd1_Main, _
                        i + m_SpdInfo.Fld(9).Dan, _
                        m_SpdInfo.Fld(9).Retu)

                    cellKazeiCd = GetCellValue_String(spd1_Main, _
                        i + m_SpdInfo.Fld(34).Dan, _
                        m_SpdInfo.Fld(34).Retu)

                    cellKazeiRm = GetCellValue_String(spd1_Main, _
                        i + m_SpdInfo.Fld(22).Dan, _
                        m_SpdInfo.Fld(22).Retu)

                    '■ 合計に足しこんでいく
                    With m_BdTotal
                        .LineCnt += 1
                        .GENKA += Genka
                        .KIN += cellKin
                        .ZEIOFF += cellZeiOffKin
                        .ZEI += cellZei

                        ' Only Hanbai and Rent_Ikkatu have their own labels; every other product
                        ' type falls into KIN_Other.
                        Select Case cellHinSyuBnr
                            Case FKDef.genmHinSyuBnr.Hanbai  '通常品
                                .KIN_Hanbai += cellKin

                            Case FKDef.genmHinSyuBnr.Rent_Ikkatu  'レンタル
                                .KIN_Rental += cellKin

                            Case Else
                                .KIN_Other += cellKin

                        End Select

                        ' Codes ending in 2 or 3 add nothing to JUR, and codes ending in 1
                        ' subtract fee times quantity. All other codes, including 510, 520, 530,
                        ' 590 and 591, add it. With fee 100 and quantity 3, "521" subtracts 300
                        ' and "510" adds 300.
                        Select Case CurKazeiCd
                            Case "512", "513", "522", "523", "532", "533"
                            Case "511", "521", "531"
                                .JUR += (cellLineFeeKin * (-1 * cellSuryo))
                            Case Else
                                .JUR += (cellLineFeeKin * cellSuryo)
                        End Select


                        '────────────────────────────────────────────────
                        '　　消費税率別の集計
                        '────────────────────────────────────────────────
                        AddToTotalByZeirit(cellKazeiCd, cellKazeiRm, cellZeirit, cellKin, _
                                            cellZeiOffKin, cellZei)

                    End With ' m_BdTotal
                Next
            End With

            '──────────────────────
            '　合計系
            '──────────────────────
            CalcDenpyoZei()

            '画面表示
            With m_BdTotal
                SetNumericLabelText(lblRentalSum, .KIN_Rental)
                SetNumericLabelText(lblHanbaiSum, .KIN_Hanbai)
                SetNumericLabelText(lblOtherSum, .KIN_Other)

                SetNumericLabelText(lblInpKinSum, .KIN)

                '　　消費税額
                With txtZeiSum
                    ' The displayed tax is the sum of the rounded group taxes (IKKATUZEI), not the
                    ' raw line total m_BdTotal.ZEI.
                    .Value = 0
                    For i = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    .Modified = False
                End With

                txtZeiSum.ReadOnly = True


                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto
                End Select

                Select Case m_Target.TAX_PROC_FL
                    ' For the two outside-tax modes, the grand total is KIN plus the group taxes;
                    ' KIN 10000 with one group taxed 1000 shows 11000. Every other mode shows KIN
                    ' alone.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                        Dim totalRymSoto As Decimal = 0
                        For i = 0 To g_TotalByZeirit.Count - 1
                            totalRymSoto += g_TotalByZeirit(i).IKKATUZEI
                        Next
                        SetNumericLabelText(lblGokeiKin, .KIN + totalRymSoto)
                    Case Else
                        SetNumericLabelText(lblGokeiKin, .KIN)
                End Select

                ' Gross profit is the pre-tax amount minus cost.
                SetNumericLabelText(lblArariGak, .ZEIOFF - .GENKA)

                ' 粗利率
                Dim araririt As Integer = 0
                ' The check avoids dividing by zero. With ZEIOFF 8000 and GENKA 5000 the ratio is
                ' 3000 * 100 / 8000 = 37.5, which is rounded to 0 places in UpDown mode.
                If .ZEIOFF <> 0 Then
                    araririt = CInt(COM07_RoundDecimal(((.ZEIOFF - .GENKA) * 100) / .ZEIOFF, 0, COM07.Com07_RoundKbn.UpDown, False))
                End If
                SetNumericLabelText(lblArariRitu, araririt)
            End With

            SetNumericLabelText(lblJurSum, m_BdTotal.JUR)

            '──────────────────────
            '　オーバーフロー検知
            '──────────────────────
            Zei_Flg = 0

            ' Only GENKA and KIN are range-checked, against plus or minus 99,999,999,999. The
            ' labels above have already been updated before this check.
            If -99999999999D <= m_BdTotal.GENKA And m_BdTotal.GENKA <= 99999999999D Then
            Else
                Zei_Flg = 1
            End If
            If -99999999999D <= m_BdTotal.KIN And m_BdTotal.KIN <= 99999999999D Then
            Else
                Zei_Flg = 1
            End If

            If Zei_Flg = 1 Then
                rtn = -100
            Else
                rtn = 0
            End If

        Catch ex As OverflowException
            ' A Decimal or CInt overflow anywhere in the Try block is treated like an out-of-range
            ' total.
            rtn = -100

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frm As StackFrame = trace.GetFrame(0)
            Msg = ex.Message & Constants.vbCrLf & Constants.vbCrLf _
                & frm.GetMethod().ReflectedType.ToString() & Constants.vbCrLf _
                & frm.GetMethod().Name
        Finally
            ' Both overflow paths end here. The recursive call passes no row, so it cannot zero a
            ' row again and recursion stops after one level. The outer call still returns -100 and
            ' shows its message even if the recomputation succeeds.
            If rtn = -100 Then
                Msg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ' 対象行を零クリアしてから合計処理をやり直す
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal()
                End If
            End If
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function


    ''' <summary>
    '''   消費税率別集計欄から該当レコード（税率・課税区分が一致するもの）を
    '''   探し、加算する。
    '''   該当レコードが存在しない場合は新規追加する。
    ''' </summary>
    ''' <param name="PI_KazeiUriCd">                売上課税区分</param>
    ''' <param name="PI_KazeiUriRm">                売上課税名</param>
    ''' <param name="PI_Zeirit">                    消費税率</param>
    ''' <param name="PI_Kin">                       金額</param>
    ''' <param name="PI_Zeioff">                    税抜金額</param>
    ''' <param name="PI_LineZei">                   消費税額</param>
    ''' <remarks></remarks>
    Private Sub AddToTotalByZeirit( _
        ByVal PI_KazeiUriCd As String, _
        ByVal PI_KazeiUriRm As String, _
        ByVal PI_Zeirit As Integer, _
        ByVal PI_Kin As Decimal, _
        ByVal PI_Zeioff As Decimal, _
        ByVal PI_LineZei As Decimal _
    )

        Dim Msg     As String = ""
        Dim RecIdx  As Integer = -1
        Dim wkRec   As typTotalByZeirit

        Try
            ' The search is linear and matches on rate and code only. KAZEI_RM is not part of the
            ' key, so a group keeps the name of its first line.
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If g_TotalByZeirit.Item(i).ZEIRIT = PI_Zeirit AndAlso _
                       g_TotalByZeirit.Item(i).KAZEI_CD = PI_KazeiUriCd Then

                        RecIdx = i
                        Exit For
                    End If
                Next
            End If

            wkRec = New typTotalByZeirit

            ' For example, lines (rate 10, code A, KIN 1000) and (rate 10, code A, KIN 500) form
            ' one group with KIN 1500, while a rate 8 line with code A starts a second group.
            If RecIdx = -1 Then
                ' 新規追加
                wkRec.Initialize()
                wkRec.ZEIRIT = PI_Zeirit
                wkRec.KAZEI_CD = PI_KazeiUriCd
                wkRec.KAZEI_RM = PI_KazeiUriRm
                wkRec.KIN = PI_Kin
                wkRec.ZEIOFF = PI_Zeioff
                wkRec.ZEI = PI_LineZei

                g_TotalByZeirit.Add(wkRec)
            Else
                ' 上書き
                wkRec = g_TotalByZeirit.Item(RecIdx)

                wkRec.KIN += PI_Kin
                wkRec.ZEIOFF += PI_Zeioff
                wkRec.ZEI += PI_LineZei

                g_TotalByZeirit.Item(RecIdx) = wkRec
            End If

        Catch ex As System.Exception
            Dim trace As New StackTrace()
            Dim frm As StackFrame = trace.GetFrame(0)
            Msg = ex.Message & Constants.vbCrLf & Constants.vbCrLf _
                & frm.GetMethod().ReflectedType.ToString() & Constants.vbCrLf _
                & frm.GetMethod().Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    '''   消費税率別集計欄の消費税、伝票消費税を再計算する。
    ''' </summary>
    ''' <param name="blnHasuuOnly">   True＝格納済みの消費税額の端数処理のみ再計算。
    '''                             省略/False＝全再計算</param>
    ''' <remarks></remarks>
    Private Sub CalcDenpyoZei( _
        Optional ByVal blnHasuuOnly As Boolean = False _
    )

        Dim Msg             As String = ""
        Dim i As Integer
        ' These working values carry over between iterations, but each one is overwritten before
        ' it is used in every pass.
        Dim wkZei           As Decimal = 0
        Dim wkTtlZei        As Decimal = 0
        Dim wkHasuuZei      As Decimal = 0
        Dim wkRec           As typTotalByZeirit

        Try
            If g_TotalByZeirit.Count > 0 Then

                For i = 0 To g_TotalByZeirit.Count - 1
                    ' テンポラリー初期化
                    wkRec = New typTotalByZeirit

                    ' 保持配列からレコード取得
                    wkRec = g_TotalByZeirit.Item(i)

                    ' Full recalculation derives the group tax from the mode. For tax-inclusive
                    ' per slip, KIN 11000 at rate 10 gives 11000 * 10 / 110 = 1000. For outside
                    ' tax per line, it uses the sum of line taxes. For any other mode, KIN 10000
                    ' at rate 10 gives 1000.
                    If blnHasuuOnly = False Then
                        '　　消費税額の計算
                        Select Case m_Target.TAX_PROC_FL
                            Case FKDef.genmTaxProcFl.DenUti     ' 内税（伝票単位・税込み額）
                                wkZei = wkRec.KIN * wkRec.ZEIRIT / (100 + wkRec.ZEIRIT)
                            Case FKDef.genmTaxProcFl.DenMeisaiSoto      ' 外税（明細単位）
                                wkZei = wkRec.ZEI
                            Case Else     ' 外税（伝票単位）
                                wkZei = wkRec.KIN * wkRec.ZEIRIT / 100
                        End Select
                    Else
                        ' In rounding-only mode the stored IKKATUZEI is rounded again, and KIN and
                        ' the rate are not used.
                        wkZei = wkRec.IKKATUZEI
                    End If

                    '　　明細の消費税額合計
                    wkTtlZei = wkRec.ZEI

                    ' 消費税額端数処理
                    wkZei = COM07_RoundDecimal(wkZei, 0, CType(m_Toksk.TAX_HSU_FL, COM07.Com07_RoundKbn), False)

                    '　　端数額
                    wkHasuuZei = wkZei - wkTtlZei

                    '　　格納
                    wkRec.IKKATUZEI = wkZei
                    ' HasuuZei is the rounded group tax minus the sum of the line taxes. For
                    ' example, KIN 10050 at rate 10 outside tax gives 1005, and a line tax sum of
                    ' 1003 leaves 2.
                    wkRec.HasuuZei = wkHasuuZei
                    ' 保持配列へレコード格納
                    g_TotalByZeirit.Item(i) = wkRec

                Next

            End If

        Catch ex As System.Exception
            Dim trace As New StackTrace()
            Dim frm As StackFrame = trace.GetFrame(0)
            Msg = ex.Message & Constants.vbCrLf & Constants.vbCrLf _
                & frm.GetMethod().ReflectedType.ToString() & Constants.vbCrLf _
                & frm.GetMethod().Name

        Finally

            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    '''   合計処理でオーバーフローを起こした場合、
    '''   対象行の数量・原価などの項目を零クリアする
    ''' </summary>
    ''' <param name="PI_FirstRow">零クリア対象行</param>
    ''' <remarks></remarks>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        ' This zeroes the quantity and the fields 12 to 15 of the block starting at PI_FirstRow,
        ' including cost Fld(13) and amount Fld(15), the two totals RefreshTotal range-checks.
        ' There is no exception handling here, so errors reach the caller.
        With m_SpdInfo
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0, False)   ' 数量
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0, False)   ' 原価
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0, False)
            SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0, False)
        End With

    End Sub

#End Region

End Class
