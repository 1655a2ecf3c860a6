Imports MiteRio

Namespace LU05

    ''' <summary>返却一覧表 (LU05) on the rows of db/data.sql (customer LU0501, DATA_NO 48001..48003).</summary>
    Public NotInheritable Class LU05Screen
        Inherits ReturnListScreen(Of FRM_LU05_001)

        Public Sub New()
            MyBase.New("LU05", "返却一覧表", "txtTokskCd", "LU0501", "chkMiHen")
        End Sub

    End Class

    ''' <summary>返却一覧表 (LU05): the return list's jobs on sales; the drill-down starts 売上入力 (D11).</summary>
    <Xunit.Collection("LU05")>
    Public Class LU05Tests
        Inherits ReturnListTests(Of FRM_LU05_001, FRM_LU05_002)

        Protected Overrides Function NewScreen() As ReturnListScreen(Of FRM_LU05_001)
            Return New LU05Screen()
        End Function
        Protected Overrides ReadOnly Property PgID As String = "LU05"
        Protected Overrides ReadOnly Property PgNm As String = "返却一覧表"
        Protected Overrides ReadOnly Property Slip As String = "48"
        Protected Overrides ReadOnly Property PartnerRm As String = "横浜建機"
        Protected Overrides ReadOnly Property SlipPgID As String = "D11"
        Protected Overrides ReadOnly Property SlipExe As String = "SeldaFen_D11.exe"

    End Class

End Namespace
