Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D13

    ''' <summary>
    ''' 返却入力 (D13): the screen as the menu starts it, the search of rental sales lines, the return
    ''' of all lines saved with F5, and the checks of the conditions and of the returns.
    ''' </summary>
    <Collection("D13")>
    Public Class D13Tests
        Implements IDisposable

        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D13." & Process.GetCurrentProcess().Id)
            TestEnv.SetStartValues("TD13", "PCD13", "D13", TestEnv.BinDir, work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_D13.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The rental sale 450001 of db/data.sql back to not returned.</summary>
        Private Shared Sub Undo()
            TestEnv.Exec("DELETE FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD13'", TestEnv.KaiCd)
        End Sub

        Private Shared Function Open() As ReturnInputForm
            Dim frm As New ReturnInputForm
            frm.Show()
            Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
            Return frm
        End Function

        Private Shared Function Sheet(ByVal frm As ReturnInputForm) As SheetView
            Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
        End Function

        Private Shared Sub Search(ByVal frm As ReturnInputForm, ByVal PI_Fr As Date?, ByVal PI_To As Date?)
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_Fr").Value = PI_Fr
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_To").Value = PI_To
            Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo").Text = "450001"
            Ui.ClickControl(Ui.Find(Of Button)(frm, "btnSearch"))
        End Sub

        <Fact>
        Public Sub SearchAndReturnAll_SavesTheReturnOfTheLine()
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           Search(frm, #12/25/2026#, #12/25/2026#)
                           drv.Check()
                           Assert.Equal(1, Sheet(frm).RowCount)
                           Assert.Equal("R0003", CStr(Sheet(frm).Cells(0, 3).Value))
                           Ui.Find(Of Ctl_GcColorDate)(frm, "txtHenYmdSet").Value = #12/20/2026#
                           Ui.ClickControl(Ui.Find(Of Button)(frm, "btnAllHenkyak"))
                           Assert.Equal(2D, CDec(Sheet(frm).Cells(0, 9).Value))
                           drv.Answer(DialogResult.Yes, DialogResult.OK, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           Ui.Pump(Function() frm.Enabled, 60000, "the update to end")
                           Ui.PumpFor(300)
                           drv.Check()
                       End Using
                   End Sub)
            Dim henk As DataTable = TestEnv.Query("SELECT HENK_YMD, HENK_SUR FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001 AND MEI_SEQ = 1", TestEnv.KaiCd)
            Assert.Equal(1, henk.Rows.Count)
            Assert.Equal("20261220", CStr(henk.Rows(0)("HENK_YMD")))
            Assert.Equal(2D, CDec(henk.Rows(0)("HENK_SUR")))
        End Sub

        <Fact>
        Public Sub Search_RefusesAReversedEndDateRange()
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           drv.Answer(DialogResult.OK)
                           Search(frm, #12/26/2026#, #12/25/2026#)
                           drv.Check()
                           Assert.Contains("終了日の範囲指定が不正です。", drv.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
