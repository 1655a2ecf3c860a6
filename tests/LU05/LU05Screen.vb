Imports MiteRio
Imports Xunit

Namespace LU05

    ''' <summary>返却一覧表 (LU05) on the rows of db/data.sql (customer LU0501, DATA_NO 48001..48003).</summary>
    Public NotInheritable Class LU05Screen
        Inherits ReturnListScreen(Of FRM_LU05_001)

        ''' <summary>
        ''' PI_Init is passed through unchanged; the drill-down tests pass False after calling SetUp
        ''' themselves.
        ''' </summary>
        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            MyBase.New("LU05", "返却一覧表", "txtTokskCd", "LU0501", "chkMiHen", PI_Init)
        End Sub

    End Class

    ''' <summary>返却一覧表 (LU05): the return list's jobs on sales; the drill-down starts 売上入力 (D11).</summary>
    <Xunit.Collection("LU05")>
    Public Class LU05Tests
        Inherits ReturnListTests(Of FRM_LU05_001, FRM_LU05_002)

        ''' <summary>
        ''' Lets the shared return-list tests build this screen with the same init flag they were
        ''' given.
        ''' </summary>
        Protected Overrides Function NewScreen(Optional ByVal PI_Init As Boolean = True) As ReturnListScreen(Of FRM_LU05_001)
            Return New LU05Screen(PI_Init)
        End Function
        Protected Overrides ReadOnly Property PgID As String = "LU05"
        Protected Overrides ReadOnly Property PgNm As String = "返却一覧表"
        ''' <summary>
        ''' The shared tests build slip numbers 4801 to 4803 from this prefix, and expect 48001 as
        ''' the first slip's DATA_NO in the drill-down arguments.
        ''' </summary>
        Protected Overrides ReadOnly Property Slip As String = "48"
        Protected Overrides ReadOnly Property PartnerRm As String = "横浜建機"
        ''' <summary>
        ''' SlipPgID and SlipExe are used by the shared drill-down test, which runs on the
        ''' not-returned first row.
        ''' </summary>
        Protected Overrides ReadOnly Property SlipPgID As String = "D11"
        Protected Overrides ReadOnly Property SlipExe As String = "FkHb_D11.exe"

        <Xunit.Fact>
        Public Sub DrillDown_OnAReturnedLine_StartsReturnEntry()
            ' Gives the folder of the return entry program, which is used as the exe folder while
            ' the screen is loaded.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D13.exe")
            Ui.Run(Sub()
                       ' Started by the name built at load from the exe folder, whatever the current folder is.
                       LU05Screen.SetUp("LU05", "返却一覧表")
                       ' Kept so that the Finally puts the exe folder back for the tests that
                       ' follow, even when this one fails.
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU05Screen(False)
                               s.Dates("20261201", "20271231")
                               ' The range covers all three slips, so grid row 1 is the partly
                               ' returned slip.
                               s.Search()
                               Dim tan As String = FK01.gstrTanmatu
                               ' Clears this terminal's registrations, so the one checked
                               ' afterwards comes from the double-click alone.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
                               Try
                                   ' Row 1 is slip 4802, partly returned: 返却入力 on its sales line (DATA_NO 48002, SEQ 1).
                                   Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, 2, 0, 0, MouseButtons.Left, False, False))
                                   ' Unlike the slip drill-down, the arguments end with both the
                                   ' sales line's DATA_NO and its SEQ.
                                   Assert.Equal("0001 9999 " & tan & " " & FK01.gstrTanmatuName & " 0 即時修正 48002 1", ListPrograms.SlipProgramArgs(exeDir))
                               Finally
                                   ' Runs even when the assertion fails, so the registration made
                                   ' by the double-click never outlives the test.
                                   TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
                               End Try
                           End Using
                       Finally
                           FK01.gstrExeDirNm = binDir
                       End Try
                   End Sub)
        End Sub

    End Class

End Namespace
