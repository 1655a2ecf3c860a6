Partial Public Module FK01

    ''' <summary>
    ''' The values that a slip holds before it is saved (its input's initial values): DEN_NO 0 is a
    ''' slip that has no number yet, which the lists leave out.
    ''' </summary>
    Public NotInheritable Class HsAPL_INP_SYOKI
        Public Const DEN_NO As Integer = 0
    End Class

End Module
