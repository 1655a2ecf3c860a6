Imports MiteRio

Namespace LS05

    ''' <summary>仕入返却一覧表 (LS05) on the rows of db/data.sql (supplier LS0501, DATA_NO 53001..53003).</summary>
    Public NotInheritable Class LS05Screen
        Inherits ReturnListScreen(Of SupplierReturnListForm)

        ''' <summary>
        ''' With PI_Init False, ListScreen.SetUp is skipped and the FK01 start values of an earlier
        ''' setup stay in place.
        ''' </summary>
        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            ' Every search types supplier LS0501 into txtSirskCd; NotReturnedCheck is this form's
            ' not-returned box.
            MyBase.New("LS05", "仕入返却一覧表", "txtSirskCd", "LS0501", "NotReturnedCheck", PI_Init)
        End Sub

    End Class

    ''' <summary>仕入返却一覧表 (LS05): the return list's jobs on purchases; the drill-down starts 仕入入力 (D31).</summary>
    <Xunit.Collection("LS05")>
    Public Class LS05Tests
        Inherits ReturnListTests(Of SupplierReturnListForm, SupplierReturnDetailForm)

        ''' <summary>
        ''' Lets the shared ReturnListTests build this screen, passing PI_Init through.
        ''' </summary>
        Protected Overrides Function NewScreen(Optional ByVal PI_Init As Boolean = True) As ReturnListScreen(Of SupplierReturnListForm)
            Return New LS05Screen(PI_Init)
        End Function
        Protected Overrides ReadOnly Property PgID As String = "LS05"
        Protected Overrides ReadOnly Property PgNm As String = "仕入返却一覧表"
        ''' <summary>
        ''' Matches the leading digits of this data's DATA_NO values 53001 to 53003.
        ''' </summary>
        Protected Overrides ReadOnly Property Slip As String = "53"
        Protected Overrides ReadOnly Property PartnerRm As String = "東京レンタル"
        ''' <summary>
        ''' The program id and the exe name of the program that the drill-down starts.
        ''' </summary>
        Protected Overrides ReadOnly Property SlipPgID As String = "D31"
        Protected Overrides ReadOnly Property SlipExe As String = "FkHb_D31.exe"

    End Class

End Namespace
