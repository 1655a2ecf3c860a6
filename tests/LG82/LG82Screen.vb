Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace LG82

    ''' <summary>
    ''' The LG82 screen as the menu starts it (ShipInspectionListForm on the test's UI thread,
    ''' terminal TLG82), on the rows of db/data.sql: slip 8201 delivered 2026/12/08 from warehouse
    ''' 0001 (A0001 x10, set parent S0001, set part R0001 x2). The printer is the print server
    ''' stand-in's (tools/printer.sh).
    ''' </summary>
    Public NotInheritable Class LG82Screen
        Implements IDisposable

        ''' <summary>
        ''' Made on the first Init and kept for the rest of the run, one folder per test process.
        ''' </summary>
        Private Shared s_work As String

        Public ReadOnly Driver As New ModalDriver
        Public ReadOnly Form As ShipInspectionListForm

        Public Shared Sub Init()
            If s_work Is Nothing Then
                s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LG82." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(s_work)
            End If
            ' Init runs again for every screen, so each test starts with the start values, ini
            ' path and program name set afresh; the connection is opened only once.
            TestEnv.SetStartValues("TLG82", "PCLG82", "LG82", TestEnv.BinDir, s_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LG82.ini")
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "出荷検品リスト"
            ' Clears this terminal's C14_ACTIVE_PG rows so each screen starts with none listed.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
        End Sub

        Public Sub New()
            Init()
            ' Paired with Release in Dispose.
            PrinterStandin.Use()
            Form = New ShipInspectionListForm()
            Form.Show()
            ' The form must be both visible and have its handle before a test types into it.
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public Sub SetText(ByVal PI_Name As String, ByVal PI_Text As String)
            Ctl(Of Control)(PI_Name).Text = PI_Text
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            Ui.PumpFor(100)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Form.Close()
                    Ui.PumpFor(50)
                    Form.Dispose()
                End If
            Finally
                Driver.Dispose()
                PrinterStandin.Release()
            End Try
        End Sub

    End Class

End Namespace
