Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LU81

    ''' <summary>
    ''' 売上一覧表 (LU81) as FkHb_LU81.exe shows it after FK01_Initialize (company 0001, login 9999, a
    ''' terminal of the tests TLU81; templates from the build's Xls folder, settings and output in a
    ''' temporary folder), with its controls found by name and a ModalDriver for its messages and
    ''' dialogs. The rows are those of db/data.sql (customer LU8101, November 2026).
    ''' </summary>
    Public NotInheritable Class LU81Screen
        Implements IDisposable

        Private Shared s_work As String
        Private Shared s_main As Com01
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public ReadOnly Form As SalesListForm
        Public ReadOnly Driver As New ModalDriver

        Public Shared Sub Init()
            If s_work Is Nothing Then
                s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LU81." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(s_work)
            End If
            TestEnv.SetStartValues("TLU81", "PCLU81", "LU81", TestEnv.BinDir, s_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LU81.ini")
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            If s_main Is Nothing Then s_main = TestEnv.Connect()
            FK01.gcnnMain = s_main
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "売上一覧表"
        End Sub

        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            If PI_Init Then Init()
            Form = New SalesListForm()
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

        ''' <summary>The sales-date range (yyyyMMdd) and the customer range as the user types them.</summary>
        Public Sub Conditions(ByVal PI_Fr As String, ByVal PI_To As String, Optional ByVal PI_TokFr As String = "LU8101", Optional ByVal PI_TokTo As String = "LU8101")
            Ctl(Of Control)("txtDenYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtDenYmdTo").Text = PI_To
            Ctl(Of Control)("txtTokskCdFr").Text = PI_TokFr
            Ctl(Of Control)("txtTokskCdTo").Text = PI_TokTo
        End Sub

        ''' <summary>集計 (F1): the list as "slip/customer/credit/cash" per grid row.</summary>
        Public Function Search() As String
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        Public Function Rows() As String
            Dim parts As New List(Of String)
            If Not Ctl(Of FpSpread)("spdMain").Visible Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                parts.Add(Sheet.Cells(r, 2).Text & "/" & Sheet.Cells(r, 8).Text & "/" & Sheet.Cells(r, 9).Text & "/" & Sheet.Cells(r, 10).Text)
            Next
            Return String.Join(" | ", parts)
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
