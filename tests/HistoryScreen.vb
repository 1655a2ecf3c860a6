Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

''' <summary>
''' An update-history screen (DR01, DR06, DR11, DR71, DR81) as the menu starts it, on the test's
''' UI thread and terminal T&lt;PG_ID&gt;, or with the caller's handle and data No as the start's extra
''' arguments; its modal windows are answered by Driver.
''' </summary>
Public NotInheritable Class HistoryScreen(Of TForm As {Form, New})
    Implements IDisposable

    Public ReadOnly Driver As New ModalDriver
    Public ReadOnly Form As TForm
    Private ReadOnly m_KeyBox As String

    Public Sub New(ByVal PI_PgID As String, ByVal PI_PgNm As String, ByVal PI_KeyBox As String, ParamArray PI_AddParam() As String)
        Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests." & PI_PgID & "." & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(work)
        TestEnv.SetStartValues("T" & PI_PgID, "PC" & PI_PgID, PI_PgID, TestEnv.BinDir, work)
        FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & PI_PgID & ".ini")
        If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
        TestEnv.ReadCompany()
        FK01.gstrPgNm = PI_PgNm
        FK01.gstrAddParam = If(PI_AddParam.Length = 0, New String() {""}, PI_AddParam)
        m_KeyBox = PI_KeyBox
        Form = New TForm()
        Form.Show()
        Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
        Ui.PumpFor(100)
    End Sub

    Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
        Return Ui.Find(Of T)(Form, PI_Name)
    End Function

    Public Function Label(ByVal PI_Name As String) As String
        Return Ctl(Of Control)(PI_Name).Text
    End Function

    ''' <summary>A slip No typed into the key box and Enter pressed there.</summary>
    Public Sub EnterNo(ByVal PI_No As String)
        Dim box As TextBoxBase = Ctl(Of TextBoxBase)(m_KeyBox)
        box.Focus()
        box.Text = PI_No
        box.Modified = True
        Ui.PressKey(box, Keys.Enter)
        Ui.PumpFor(100)
    End Sub

    ''' <summary>
    ''' The grid's lines as "a:b", a from column PI_ColA of a line's first row, b from column PI_ColB
    ''' of its row PI_RowB (a line takes PI_Rows rows); a number shows without trailing zeros.
    ''' </summary>
    Public Function Lines(ByVal PI_Rows As Integer, ByVal PI_ColA As Integer, ByVal PI_RowB As Integer, ByVal PI_ColB As Integer) As String
        Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
        Dim lst As New List(Of String)
        For r As Integer = 0 To sh.RowCount - 1 Step PI_Rows
            lst.Add(CellText(sh, r, PI_ColA) & ":" & CellText(sh, r + PI_RowB, PI_ColB))
        Next
        Return String.Join(" ", lst)
    End Function

    Private Shared Function CellText(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If TypeOf v Is Decimal Then Return CDec(v).ToString("0.##")
        Return PI_Sheet.Cells(PI_Row, PI_Col).Text
    End Function

    ''' <summary>Clicks one of |&lt; &lt; &gt; &gt;| and returns the version's position and its kind.</summary>
    Public Function Move(ByVal PI_Button As String) As String
        Ctl(Of Button)(PI_Button).PerformClick()
        Return Label("lblRirekiPos") & ":" & Label("lblLogFl")
    End Function

    ''' <summary>F6 from the versions: True when the screen is back at the key box with the header hidden.</summary>
    Public Function BackToKey() As Boolean
        Dim hd As Control = Ui.Member(Of Control)(Form, "grpHd")
        If Not Ui.OwnVisible(hd) Then Return False
        Ui.PressKey(Form, Keys.F6)
        Ui.PumpFor(100)
        Return Not Ui.OwnVisible(hd) AndAlso Ctl(Of Control)(m_KeyBox).Enabled
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            FK01.gstrAddParam = New String() {""}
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
