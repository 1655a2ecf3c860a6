Imports MiteRio
Imports Xunit

Namespace MR42

    ''' <summary>仕入先履歴照会 (MR42): supplier LS0501 (its short name changed on 2026/11/20); M42's class saves F32S01.</summary>
    <Collection("MR42")>
    Public Class MR42Tests
        Inherits MasterHistoryTests(Of FRM_MR42_001)

        Protected Overrides ReadOnly Property PgID As String = "MR42"
        Protected Overrides ReadOnly Property PgNm As String = "仕入先履歴照会"
        Protected Overrides ReadOnly Property Cd As String = "LS0501"
        Protected Overrides ReadOnly Property Field As String = "SIRSK_RM"
        Protected Overrides ReadOnly Property OldVal As String = "東京レンタル機材"
        Protected Overrides ReadOnly Property NewVal As String = "東京レンタル"
        Protected Overrides ReadOnly Property ChangeCd As String = "F32S01"
        Protected Overrides ReadOnly Property LogTable As String = "MR42_SIRSK_LOG"
        Protected Overrides ReadOnly Property KeyCol As String = "SIRSK_CD"

        ''' <summary>
        ''' GetOneSirsk leaves the supplier in cls.myData; RM is swapped and written with FncUpdate,
        ''' both calls required to return 0, with the save's message shown if it fails. The old RM
        ''' is returned so the change test can put it back into SIRSK_RM, the ChangeField this class
        ''' inherits from Field, where it also expects the change.
        ''' </summary>
        Protected Overrides Function SaveField(ByVal PI_Cd As String, ByVal PI_Value As String) As String
            Dim cls As New CLS_M42_Sirsk(FK01.gcnnMain)
            Dim msg As String = ""
            Assert.Equal(0, cls.GetOneSirsk(PI_Cd, msg))
            Dim d As CLS_M42_Sirsk.gtypSirsk = cls.myData
            Dim was As String = d.RM
            d.RM = PI_Value
            Assert.True(cls.FncUpdate(d, True, msg) = 0, msg)
            Return was
        End Function

    End Class

End Namespace
