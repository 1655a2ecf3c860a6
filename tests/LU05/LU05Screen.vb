Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LU05

    ''' <summary>
    ''' 返却一覧表 (LU05) as FkHb_LU05.exe shows it after FK01_Initialize (company 0001, login
    ''' 9999, a terminal of the tests TLU05; templates from the build's Xls folder, settings and output
    ''' in a temporary folder), with its controls found by name and a ModalDriver for its messages and
    ''' dialogs. The rows are those of db/data.sql (DATA_NO 48001..48003, customer LU0501).
    ''' </summary>
    Public NotInheritable Class LU05Screen
        Implements IDisposable

        Private Shared s_work As String
        Private Shared s_main As Com01
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public ReadOnly Form As FRM_LU05_001
        Public ReadOnly Driver As New ModalDriver

        Public Shared Sub Init()
            If s_work Is Nothing Then
                s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LU05." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(s_work)
            End If
            TestEnv.SetStartValues("TLU05", "PCLU05", "LU05", TestEnv.BinDir, s_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LU05.ini")
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            If s_main Is Nothing Then s_main = TestEnv.Connect()
            FK01.gcnnMain = s_main
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "返却一覧表"
        End Sub

        Public Sub New()
            Init()
            Form = New FRM_LU05_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spdMain").ActiveSheet
            End Get
        End Property

        ''' <summary>The return-date range typed as the user types it (yyyyMMdd), customer LU0501.</summary>
        Public Sub Dates(ByVal PI_Fr As String, ByVal PI_To As String)
            Ctl(Of Control)("txtHenkYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtHenkYmdTo").Text = PI_To
            ' The customer of db/data.sql's rows (other parts' slips stay out of the list).
            Ctl(Of Control)("txtTokskCd").Text = "LU0501"
        End Sub

        Public Sub Statuses(ByVal PI_Mi As Boolean, ByVal PI_Ichibu As Boolean, ByVal PI_All As Boolean)
            Ctl(Of CheckBox)("chkMiHen").Checked = PI_Mi
            Ctl(Of CheckBox)("chkIchibuHen").Checked = PI_Ichibu
            Ctl(Of CheckBox)("chkAllHen").Checked = PI_All
        End Sub

        ''' <summary>集計 (F1): the list as "status/slip/date/qty" per grid row.</summary>
        Public Function Search() As String
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        Public Function Rows() As String
            Dim parts As New List(Of String)
            If Not Ctl(Of FpSpread)("spdMain").Visible Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                parts.Add(Sheet.Cells(r, 2).Text & "/" & Sheet.Cells(r, 3).Text & "/" & Sheet.Cells(r, 18).Text & "/" & Sheet.Cells(r, 19).Text)
            Next
            Return String.Join(" ", parts)
        End Function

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
