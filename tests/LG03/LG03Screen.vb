Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LG03

    ''' <summary>
    ''' The LG03 screen (LendingInquiryForm) as its start shows it, on the tests' UI thread, with its
    ''' controls by name and a ModalDriver for its messages and dialogs.
    ''' </summary>
    Public NotInheritable Class LG03Screen
        Implements IDisposable

        Public ReadOnly Form As LendingInquiryForm
        Public ReadOnly Driver As New ModalDriver

        ''' <summary>The screen as a new user sees it (PI_Fresh: no settings kept from an earlier close).</summary>
        Public Sub New(Optional ByVal PI_Fresh As Boolean = True)
            LG.LgEnv.Init("LG03")
            If PI_Fresh Then
                IO.File.Delete(FK01.gstrMyPgIniFullPath)
                LG.LgData.Seed()
            End If
            Form = New LendingInquiryForm()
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

        ''' <summary>The test's products (品名 LG試験), period from PI_Fr (yyyy/MM/dd), the period radio PI_Radio checked, then 検索 clicked.</summary>
        Public Sub Search(ByVal PI_Fr As String, Optional ByVal PI_Radio As String = "radKikan1Month", Optional ByVal PI_To As String = Nothing)
            Ctl(Of Control)("txtHinmei").Text = LG.LgData.NameLike
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Control)("txtKikanFr").Text = PI_Fr
            If PI_To IsNot Nothing Then Ctl(Of Control)("txtKikanTo").Text = PI_To
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
        End Sub

        ''' <summary>The grid's rows as "type:slip" (heading rows: "#:text"), joined by spaces.</summary>
        Public Function Rows() As String
            Dim parts As New List(Of String)
            For r As Integer = 0 To Sheet.RowCount - 1
                If CInt(If(Sheet.Cells(r, 0).Value, 0)) = 0 Then
                    parts.Add("#:" & Sheet.Cells(r, 1).Text.Trim())
                Else
                    parts.Add(Sheet.Cells(r, 1).Text & ":" & Sheet.Cells(r, 2).Text.Trim())
                End If
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>Row PI_Row's day cells from the period's first day, as a string of "■" and ".".</summary>
        Public Function Days(ByVal PI_Row As Integer, ByVal PI_Count As Integer) As String
            Dim s As String = ""
            For c As Integer = 12 To 12 + PI_Count - 1
                s &= If(Sheet.Cells(PI_Row, c).Text = "", ".", Sheet.Cells(PI_Row, c).Text)
            Next
            Return s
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
