Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace LU82

    ''' <summary>
    ''' 売上日計表 (LU82) as FkHb_LU82.exe shows it after FK01_Initialize (company 0001, login 9999, a
    ''' terminal of the tests TLU82; templates from the build's Xls folder, settings and output in a
    ''' temporary folder), with its controls found by name and a ModalDriver for its messages and
    ''' dialogs. The rows are those of db/data.sql (department 0080, November 2026).
    ''' </summary>
    Public NotInheritable Class LU82Screen
        Implements IDisposable

        Private Shared s_work As String
        Private Shared s_main As Com01
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public ReadOnly Form As SalesDailyReportForm
        Public ReadOnly Driver As New ModalDriver

        Public Shared Sub Init()
            If s_work Is Nothing Then
                s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LU82." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(s_work)
            End If
            TestEnv.SetStartValues("TLU82", "PCLU82", "LU82", TestEnv.BinDir, s_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LU82.ini")
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            If s_main Is Nothing Then s_main = TestEnv.Connect()
            FK01.gcnnMain = s_main
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "売上日計表"
        End Sub

        Public Sub New()
            Init()
            Form = New SalesDailyReportForm()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        ''' <summary>The slip months and department typed as the user types them (yyyyMM).</summary>
        Public Sub Conditions(ByVal PI_Fr As String, ByVal PI_To As String, ByVal PI_Buka As String)
            Ctl(Of Control)("txtDenYmFr").Text = PI_Fr
            Ctl(Of Control)("txtDenYmTo").Text = PI_To
            Ctl(Of Ctl_GcCdBox)("txtBukaCd").Text = PI_Buka
            Ctl(Of Ctl_GcCdBox)("txtBukaCd").CdCheck()
        End Sub

        ''' <summary>
        ''' エクセル (F10), the save dialog answered with PI_Path (Nothing: キャンセル) as a user types
        ''' the name and presses 保存: a timer of the UI thread finds the dialog's form.
        ''' </summary>
        Public Sub Excel(ByVal PI_Path As String)
            Dim tm As New Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                        Dim owner As Object = Ui.Member(Of Object)(f, "owner")
                                        If Not TypeOf owner Is FileDialog Then Continue For
                                        tm.Stop()
                                        tm.Dispose()
                                        If PI_Path Is Nothing Then
                                            Ui.Member(Of Button)(owner, "cancelButton").PerformClick()
                                        Else
                                            Ui.Member(Of ComboBox)(owner, "fileNameComboBox").Text = PI_Path
                                            Ui.Member(Of Button)(owner, "openSaveButton").PerformClick()
                                        End If
                                        Exit For
                                    Next
                                End Sub
            tm.Start()
            Try
                Form.btnF10.PerformClick()
                Ui.PumpFor(100)
            Finally
                tm.Stop()
                tm.Dispose()
            End Try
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
                FK01.gstrPgID = m_pgId
            End Try
        End Sub

    End Class

End Namespace
