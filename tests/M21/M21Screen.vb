Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace M21

    ''' <summary>
    ''' The M21 screen as FkHb_M21.exe shows it after FK01_Initialize (company 0001, login 9999, a
    ''' terminal of the tests TM21): AuxClassificationForm on the test's UI thread, a ModalDriver for
    ''' its questions and dialogs, the waits for its two background workers, and typing into a cell
    ''' through the form's own cell editors (ShowEditor / HideEditor, as a user enters a cell and
    ''' leaves it).
    ''' </summary>
    Public NotInheritable Class M21Screen
        Implements IDisposable

        Private Shared m_work As String

        Public ReadOnly Form As AuxClassificationForm
        Public ReadOnly Driver As New ModalDriver

        ''' <summary>FK01 as FK01_Initialize leaves it for "FkHb_M21.exe 0001 9999 TM21 PCM21".</summary>
        Public Shared Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M21." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TM21", "PCM21", "M21", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_M21.ini")
            FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
        End Sub

        Public Shared ReadOnly Property WorkDir As String
            Get
                Return m_work
            End Get
        End Property

        Public Sub New()
            Init()
            Form = New AuxClassificationForm()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            WaitIdle()
        End Sub

        ''' <summary>Waits until the list is read or written and the form takes input again.</summary>
        Public Sub WaitIdle()
            Ui.PumpFor(100)
            Ui.Pump(Function() Not Worker("bgWorkerHyoji").IsBusy AndAlso Not Worker("bgWorkerKousin").IsBusy AndAlso Form.Enabled, 20000, "the workers")
            Ui.PumpFor(100)
        End Sub

        Private Function Worker(ByVal PI_Name As String) As System.ComponentModel.BackgroundWorker
            Return Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, PI_Name)
        End Function

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spdMaster").ActiveSheet
            End Get
        End Property

        ''' <summary>The row whose code column (2) holds PI_Cd, -1 when none.</summary>
        Public Function RowOf(ByVal PI_Cd As String) As Integer
            For r As Integer = 0 To Sheet.RowCount - 1
                If Sheet.Cells(r, 2).Text = PI_Cd Then Return r
            Next
            Return -1
        End Function

        ''' <summary>The last row (the blank one for a new entry).</summary>
        Public ReadOnly Property NewRow As Integer
            Get
                Return Sheet.RowCount - 1
            End Get
        End Property

        ''' <summary>Enters the cell, types PI_Text into its editor and leaves it.</summary>
        Public Sub Type(ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Text As String)
            Ui.CallPrivate(Form, "ShowEditor", PI_Row, PI_Col)
            Dim ed As Control = Ui.Member(Of Control)(Form, "m_curEditor")
            If ed Is Nothing Then Throw New InvalidOperationException("no editor on row " & PI_Row & " column " & PI_Col)
            ed.Text = PI_Text
            Ui.CallPrivate(Form, "HideEditor", True)
        End Sub

        ''' <summary>Presses a function key (F5 ... F10).</summary>
        Public Sub PressF(ByVal PI_No As Integer)
            Ui.PressKey(Form, CType(Keys.F1 + PI_No - 1, Keys))
            WaitIdle()
        End Sub

        ''' <summary>Picks a master by its button on the screen.</summary>
        Public Sub Pick(ByVal PI_Radio As String)
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            WaitIdle()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Driver.Answer(DialogResult.Yes)
            Form.Close()
            Form.Dispose()
            Driver.Dispose()
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TM21'", TestEnv.KaiCd)
        End Sub

    End Class

End Namespace
