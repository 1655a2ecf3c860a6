Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LZ15

    ''' <summary>
    ''' The LZ15 screen (FRM_LZ15_001, 商品履歴) as its start shows it, on the tests' UI thread, with
    ''' its controls by name and a ModalDriver for its messages and dialogs.
    ''' </summary>
    Public NotInheritable Class LZ15Screen
        Implements IDisposable

        Public ReadOnly Form As FRM_LZ15_001
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            LG.LgEnv.Init("LZ15")
            IO.File.Delete(FK01.gstrMyPgIniFullPath)
            Form = New FRM_LZ15_001()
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

        ''' <summary>Product PI_HinCd typed and left, period PI_Fr..PI_To (yyyyMM), then 集計 clicked.</summary>
        Public Sub Search(ByVal PI_HinCd As String, Optional ByVal PI_Fr As String = "202612", Optional ByVal PI_To As String = "202612")
            Dim hin As Control = Ctl(Of Control)("txtHinCd")
            hin.Focus()
            hin.Text = PI_HinCd
            Ctl(Of Control)("txtKikanFr").Focus()
            Ctl(Of Control)("txtKikanFr").Text = PI_Fr
            Ctl(Of Control)("txtKikanTo").Focus()
            Ctl(Of Control)("txtKikanTo").Text = PI_To
            Ctl(Of Button)("btnSearch").Focus()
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
