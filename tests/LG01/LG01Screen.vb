Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LG01

    ''' <summary>
    ''' The LG01 screen (ProductScheduleForm) as its start shows it, on the tests' UI thread, with
    ''' its controls by name and a ModalDriver for its messages and dialogs.
    ''' </summary>
    Public NotInheritable Class LG01Screen
        Implements IDisposable

        Public ReadOnly Form As ProductScheduleForm
        Public ReadOnly Driver As New ModalDriver

        ''' <summary>The screen as a new user sees it (PI_Fresh: no settings kept from an earlier close).</summary>
        Public Sub New(Optional ByVal PI_Fresh As Boolean = True)
            LG.LgEnv.Init("LG01")
            If PI_Fresh Then
                IO.File.Delete(FK01.gstrMyPgIniFullPath)
                LG.LgData.Seed()
            End If
            Form = New ProductScheduleForm()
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

        ''' <summary>Product PI_HinCd, period from PI_Fr (yyyy/MM/dd), the period radio PI_Radio checked, then 検索 clicked.</summary>
        Public Sub Search(ByVal PI_Fr As String, Optional ByVal PI_Radio As String = "radKikan1Week", Optional ByVal PI_To As String = Nothing, Optional ByVal PI_HinCd As String = "LG001")
            Ctl(Of Control)("txtHinCd").Text = PI_HinCd
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Control)("txtKikanFr").Text = PI_Fr
            If PI_To IsNot Nothing Then Ctl(Of Control)("txtKikanTo").Text = PI_To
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
