Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LZ12

    ''' <summary>
    ''' The LZ12 screen (FRM_LZ12_001, 商品台帳) as its start shows it, on the tests' UI thread, with
    ''' its controls by name and a ModalDriver for its messages and dialogs.
    ''' </summary>
    Public NotInheritable Class LZ12Screen
        Implements IDisposable

        Public ReadOnly Form As FRM_LZ12_001
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            LG.LgEnv.Init("LZ12")
            IO.File.Delete(FK01.gstrMyPgIniFullPath)
            Form = New FRM_LZ12_001()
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

        ''' <summary>Products PI_Fr..PI_To, period PI_KikanFr..PI_KikanTo (yyyy/MM/dd), then 集計 clicked.</summary>
        Public Sub Search(ByVal PI_Fr As String, ByVal PI_To As String, Optional ByVal PI_KikanFr As String = "2026/12/01", Optional ByVal PI_KikanTo As String = "2026/12/31")
            Ctl(Of Control)("txtKikanFr").Text = PI_KikanFr
            Ctl(Of Control)("txtKikanTo").Text = PI_KikanTo
            Ctl(Of Control)("txtHinCdFr").Text = PI_Fr
            Ctl(Of Control)("txtHinCdTo").Text = PI_To
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
        End Sub

        ''' <summary>The texts of row PI_Row from column PI_Col on (PI_Count cells), joined by "|".</summary>
        Public Function Cells(ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Count As Integer) As String
            Dim parts As New List(Of String)
            For c As Integer = PI_Col To PI_Col + PI_Count - 1
                parts.Add(Sheet.Cells(PI_Row, c).Text.Trim())
            Next
            Return String.Join("|", parts)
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
            End Try
        End Sub

    End Class

End Namespace
