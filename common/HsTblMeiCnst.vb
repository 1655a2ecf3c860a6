''' <summary>
''' Table meaning constants (hs): the kinds that the list SQL compares with M37_HAIHEN.HAIHEN_FL
''' (the delivery kinds of sales slips) and with the slips' GENKAKE_FL (credit / cash), the values
''' of FKDef.genmHaihenFl and FKDef.genmGenKakeFl.
''' </summary>
Public Module hsTblMeiCnst

    Public Enum HsCON_HAIHEN_KB As Integer
        ''' <summary>売上の配達区分（M37_HAIHEN.HAIHEN_FL）</summary>
        Hait = FKDef.genmHaihenFl.UriHaitatu
        ''' <summary>掛（GENKAKE_FL）</summary>
        Kake = FKDef.genmGenKakeFl.Kake
        ''' <summary>現金（GENKAKE_FL）</summary>
        Genkin = FKDef.genmGenKakeFl.Cash
    End Enum

End Module
