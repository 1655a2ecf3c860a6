Imports MiteRio
Imports Xunit

Namespace MR52

    ''' <summary>商品履歴照会 (MR52): product R0001 (its price changed on 2026/10/01); M52's class saves A0002.</summary>
    <Collection("MR52")>
    Public Class MR52Tests
        Inherits MasterHistoryTests(Of FRM_MR52_001)

        Protected Overrides ReadOnly Property PgID As String = "MR52"
        Protected Overrides ReadOnly Property PgNm As String = "商品履歴照会"
        Protected Overrides ReadOnly Property Cd As String = "R0001"
        Protected Overrides ReadOnly Property Field As String = "HURI_TNK_NUKI"
        Protected Overrides ReadOnly Property OldVal As String = "20000"
        Protected Overrides ReadOnly Property NewVal As String = "25000"
        Protected Overrides ReadOnly Property ChangeCd As String = "A0002"
        Protected Overrides ReadOnly Property LogTable As String = "MR52_HIN_LOG"
        Protected Overrides ReadOnly Property KeyCol As String = "HIN_CD"

        ''' <summary>
        ''' The change test edits HIN_NM2 instead of HURI_TNK_NUKI, the price column Field names for
        ''' the history checks, so the cleanup UPDATE writes HIN_NM2 of M52_HIN.
        ''' </summary>
        Protected Overrides ReadOnly Property ChangeField As String = "HIN_NM2"

        ''' <summary>
        ''' Unlike the supplier class, GetOneHin fills the structure passed to it; NM2 is swapped
        ''' and saved with FncUpdate, both calls required to return 0, and the previous NM2 is
        ''' returned for the restore.
        ''' </summary>
        Protected Overrides Function SaveField(ByVal PI_Cd As String, ByVal PI_Value As String) As String
            Dim cls As New CLS_M52_Hin(FK01.gcnnMain)
            Dim msg As String = ""
            Dim d As New CLS_M52_Hin.gtypHin
            Assert.Equal(0, cls.GetOneHin(PI_Cd, d, msg))
            Dim was As String = d.NM2
            d.NM2 = PI_Value
            Assert.True(cls.FncUpdate(d, True, msg) = 0, msg)
            Return was
        End Function

    End Class

End Namespace
