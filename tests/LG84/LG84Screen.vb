Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LG84

    ''' <summary>
    ''' The LG84 screen as the menu starts it (FRM_LG84_001 on the test's UI thread, terminal TLG84,
    ''' settings and output in a temporary folder), on the rows of db/data.sql: slip 8301 of
    ''' customer T8301 (2026/12/05) lent R0001 as DR-001 (returned 2026/12/10) and DR-002, R0002 as HS-001.
    ''' </summary>
    Public NotInheritable Class LG84Screen
        Implements IDisposable

        Private Shared s_work As String

        Public ReadOnly Form As FRM_LG84_001
        Public ReadOnly Driver As New ModalDriver

        ''' <summary>FK01 as FK01_Initialize leaves it for LG84 (no running-program rows of the terminal).</summary>
        Public Shared Sub Init()
            If s_work Is Nothing Then
                s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LG84." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(s_work)
            End If
            TestEnv.SetStartValues("TLG84", "PCLG84", "LG84", TestEnv.BinDir, s_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LG84.ini")
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "商品追跡表"
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
        End Sub

        Public Sub New()
            Init()
            PrinterStandin.Use()
            Form = New FRM_LG84_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spdBody").ActiveSheet
            End Get
        End Property

        ''' <summary>The lending period, then F1 (the search) as the user presses it.</summary>
        Public Sub Search(ByVal PI_Fr As String, ByVal PI_To As String)
            Ctl(Of Control)("txtKikanYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtKikanYmdTo").Text = PI_To
            Key(Keys.F1)
        End Sub

        ''' <summary>The grid as "product|name|code|delivered|customer|returned|slip" per row.</summary>
        Public Function Rows() As String
            Dim lst As New List(Of String)
            For r As Integer = 0 To Sheet.RowCount - 1
                lst.Add(String.Join("|", Sheet.Cells(r, 1).Text, Sheet.Cells(r, 2).Text, Sheet.Cells(r, 3).Text, Sheet.Cells(r, 4).Text, Sheet.Cells(r, 5).Text, Sheet.Cells(r, 7).Text, Sheet.Cells(r, 8).Text))
            Next
            Return String.Join(" / ", lst)
        End Function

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
