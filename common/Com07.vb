''' <summary>
''' 計算共通: rounding of amounts, prices and rates, and the split of consumption tax.
''' Negative values are rounded by their absolute value, so a return slip (赤伝) mirrors its
''' sale: -1000.5 rounds half up to -1001 and truncates to -1000.
''' </summary>
Public Module Com07

    ''' <summary>
    ''' 端数処理区分. Values equal FKDef.genmKngHsuFl (and genmTaxHsuFl for 0-2), so that the
    ''' masters' KNG_HSU_FL / TAX_HSU_FL may be cast to it: 0 切捨, 1 切上, 2 四捨五入.
    ''' </summary>
    Public Enum Com07_RoundKbn
        ''' <summary>切捨て</summary>
        Down = 0
        ''' <summary>切上げ</summary>
        Up = 1
        ''' <summary>四捨五入</summary>
        UpDown = 2
        ''' <summary>切上げ（二段階: 一つ下の桁で四捨五入してから切上げ）</summary>
        Up_2dan = 11
        ''' <summary>四捨五入（二段階: 一つ下の桁で四捨五入してから四捨五入）</summary>
        UpDown_2dan = 12
    End Enum

    ''' <summary>消費税の内税・外税</summary>
    Public Enum Com07_Zeikbn
        ''' <summary>外税: the amount is without tax</summary>
        Soto = 1
        ''' <summary>内税: the amount includes the tax</summary>
        Uti = 2
    End Enum

    ''' <summary>
    ''' 端数処理: PI_Value rounded to PI_Keta decimals by PI_RoundKbn (0 decimals gives whole
    ''' numbers). The two-stage kinds (Up_2dan, UpDown_2dan) apply only with PI_2danFl, which the
    ''' amount calculations (quantity × price with the amount rounding kind) pass: the value is
    ''' first rounded half up one decimal further, so that a tiny remainder of a product such as
    ''' 1000.0004 does not round up, and then rounded by the kind. Without PI_2danFl they act as
    ''' Up and UpDown. An OverflowException passes to the caller.
    ''' </summary>
    Public Function COM07_RoundDecimal(ByVal PI_Value As Decimal, ByVal PI_Keta As Integer, ByVal PI_RoundKbn As Com07_RoundKbn,
                                       Optional ByVal PI_2danFl As Boolean = False) As Decimal
        If PI_Keta < 0 Then PI_Keta = 0
        If PI_Keta > 27 Then PI_Keta = 27
        Dim decValue As Decimal = PI_Value
        Dim udtKbn As Com07_RoundKbn = PI_RoundKbn
        Select Case PI_RoundKbn
            Case Com07_RoundKbn.Up_2dan, Com07_RoundKbn.UpDown_2dan
                If PI_2danFl Then decValue = Math.Round(decValue, PI_Keta + 1, MidpointRounding.AwayFromZero)
                udtKbn = If(PI_RoundKbn = Com07_RoundKbn.Up_2dan, Com07_RoundKbn.Up, Com07_RoundKbn.UpDown)
        End Select

        Dim decScale As Decimal = 1D
        For i As Integer = 1 To PI_Keta
            decScale *= 10D
        Next
        Dim decRet As Decimal
        Select Case udtKbn
            Case Com07_RoundKbn.Down
                decRet = Decimal.Truncate(decValue * decScale) / decScale
            Case Com07_RoundKbn.Up
                decRet = Math.Sign(decValue) * Decimal.Ceiling(Math.Abs(decValue) * decScale) / decScale
            Case Else
                decRet = Math.Round(decValue, PI_Keta, MidpointRounding.AwayFromZero)
        End Select
        If decRet = 0D Then decRet = 0D
        Return decRet
    End Function

    ''' <summary>
    ''' 税抜金額と消費税: splits PI_Kin at the rate PI_Zeirit (percent, 10 for 10%). Soto (the
    ''' amount is without tax): PO_Zei = PI_Kin × rate / 100, PO_ZeiOff = PI_Kin. Uti (the amount
    ''' includes the tax): PO_Zei = PI_Kin × rate / (100 + rate), PO_ZeiOff = PI_Kin - PO_Zei. The
    ''' tax is rounded to whole yen by PI_RoundKbn: 1100 at 10% Uti gives 1000 and 100. Returns 0.
    ''' </summary>
    Public Function COM07_CalcZeiOff(ByVal PI_Kin As Decimal, ByVal PI_Zeirit As Decimal, ByVal PI_Zeikbn As Com07_Zeikbn, ByVal PI_RoundKbn As Com07_RoundKbn,
                                     ByRef PO_ZeiOff As Decimal, ByRef PO_Zei As Decimal) As Integer
        If PI_Zeikbn = Com07_Zeikbn.Uti Then
            If 100D + PI_Zeirit = 0D Then
                PO_Zei = 0D
            Else
                PO_Zei = COM07_RoundDecimal(PI_Kin * PI_Zeirit / (100D + PI_Zeirit), 0, PI_RoundKbn)
            End If
            PO_ZeiOff = PI_Kin - PO_Zei
        Else
            PO_Zei = COM07_RoundDecimal(PI_Kin * PI_Zeirit / 100D, 0, PI_RoundKbn)
            PO_ZeiOff = PI_Kin
        End If
        Return 0
    End Function

End Module
