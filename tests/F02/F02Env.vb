Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace F02

    ''' <summary>
    ''' What FkHb_F02.exe has after FK01_Initialize (company 0001, login 9999, terminal TF02, program
    ''' F02, the stock start date of C15_UNYO), and the screen FRM_F02_001 shown on the tests' UI
    ''' thread with a ModalDriver for its messages.
    ''' </summary>
    Public NotInheritable Class F02Screen
        Implements IDisposable

        ''' <summary>
        ''' The work folder is named per process and created once for all screens of the run.
        ''' </summary>
        Private Shared m_work As String
        ''' <summary>
        ''' One connection is made on the first Init and kept for the rest of the run.
        ''' </summary>
        Private Shared m_main As Com01

        Public ReadOnly Form As FRM_F02_001
        Public ReadOnly Driver As New ModalDriver

        ''' <summary>
        ''' Init may be called many times. Each call sets the start values again and points
        ''' FK01.gcnnMain back at this class's connection, which other tests' classes replace with
        ''' their own.
        ''' </summary>
        Public Shared Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F02." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TF02", "PCF02", "F02", TestEnv.BinDir, m_work)
            If m_main Is Nothing Then m_main = TestEnv.Connect()
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
        End Sub

        ''' <summary>The opening stock rows of the tests (R31, DEN_BNR_CD '' and DATA_NO 0) removed.</summary>
        Public Shared Sub ClearOpening()
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '' AND DATA_NO = 0", TestEnv.KaiCd)
        End Sub

        Public Shared Sub AddOpening(ByVal PI_Souko As String, ByVal PI_Hin As String, ByVal PI_Sur As Decimal)
            ' DEN_BNR_CD and DATA_NO are not given here, yet ClearOpening and Opening filter on ''
            ' and 0. The dates 20250301 equal what the Register test expects the screen to write.
            TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, SUR) VALUES (@p0, @p1, @p2, '20250301', '20250301', @p3)", TestEnv.KaiCd, PI_Souko, PI_Hin, PI_Sur)
        End Sub

        ''' <summary>The opening stock as "souko/hin=sur" rows in order (empty when none).</summary>
        Public Shared Function Opening() As String
            Dim parts As New List(Of String)
            For Each r As DataRow In TestEnv.Query("SELECT SOUKO_CD, HIN_CD, SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '' AND DATA_NO = 0 ORDER BY SOUKO_CD, HIN_CD", TestEnv.KaiCd).Rows
                ' Quantities use "0.##", so 25.00 shows as "25" and 12.5 as "12.5".
                parts.Add(CStr(r("SOUKO_CD")) & "/" & CStr(r("HIN_CD")) & "=" & CDec(r("SUR")).ToString("0.##"))
            Next
            Return String.Join(" ", parts)
        End Function

        Public Sub New()
            Init()
            Form = New FRM_F02_001()
            Form.Show()
            ' Both conditions are waited for, visibility and a created handle.
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property Grid As DataGridView
            Get
                Return Ctl(Of DataGridView)("dgvZaiko")
            End Get
        End Property

        ''' <summary>Sets the conditions and presses F5.</summary>
        Public Sub Search(ByVal PI_Souko As String, ByVal PI_Hin As String, Optional ByVal PI_OnlyData As Boolean = False)
            Ctl(Of TextBox)("txtSoukoCd").Text = PI_Souko
            Ctl(Of TextBox)("txtHinCd").Text = PI_Hin
            Ctl(Of CheckBox)("chkOnlyDataAri").Checked = PI_OnlyData
            ' Every key press is followed by Key's 200 ms pump, so the list is in place when the
            ' next step reads it.
            Key(Keys.F5)
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            Ui.PumpFor(200)
        End Sub

        ''' <summary>The grid as "souko/hin=sur" rows.</summary>
        Public Function Rows() As String
            Dim parts As New List(Of String)
            For Each r As DataGridViewRow In Grid.Rows
                ' The grid rows are turned into the same text as Opening, so the two can be
                ' compared directly.
                parts.Add(CStr(r.Cells("SOUKO_CD").Value) & "/" & CStr(r.Cells("HIN_CD").Value) & "=" & CDec(r.Cells("SUR").Value).ToString("0.##"))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>Types a quantity into the row of product PI_Hin, as a user edits the cell.</summary>
        Public Sub TypeSur(ByVal PI_Hin As String, ByVal PI_Sur As String)
            For Each r As DataGridViewRow In Grid.Rows
                If CStr(r.Cells("HIN_CD").Value) = PI_Hin Then
                    ' The grid is focused and the SUR cell made current, so BeginEdit opens that
                    ' cell.
                    Grid.Focus()
                    Grid.CurrentCell = r.Cells("SUR")
                    Grid.BeginEdit(True)
                    ' The text goes through the editing control, and EndEdit commits it through
                    ' the grid's own path, as a user edit does.
                    Grid.EditingControl.Text = PI_Sur
                    Grid.EndEdit()
                    ' Only the first row with that product is edited.
                    Exit Sub
                End If
            Next
            ' A product missing from the grid fails the test rather than being ignored.
            Throw New InvalidOperationException(PI_Hin & " is not in the grid")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                ' A form the test already closed is left alone. Finally disposes the driver even
                ' if closing throws.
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
