Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace C22

    ''' <summary>
    ''' 伝票インポート (C22) as the menu starts it: FK01 as FK01_Initialize leaves it (company 0001,
    ''' login 9999, terminal TC22, program C22), the screen FRM_C22_001 on the tests' UI thread with
    ''' a ModalDriver for its questions and messages, and text files written for it.
    ''' </summary>
    Public NotInheritable Class C22Screen
        Implements IDisposable

        Private Shared m_work As String

        Public ReadOnly Form As FRM_C22_001
        Public ReadOnly Driver As New ModalDriver

        Public Shared Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.C22." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TC22", "PCC22", "C22", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_C22.ini")
            FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
        End Sub

        ''' <summary>A text file of the tests' folder (Shift-JIS, CR LF) with the given lines.</summary>
        Public Shared Function WriteFile(ByVal PI_Name As String, ParamArray PI_Lines() As String) As String
            Dim p As String = Path.Combine(m_work, PI_Name)
            File.WriteAllLines(p, PI_Lines, Text.Encoding.GetEncoding(932))
            Return p
        End Function

        Public Sub New()
            Init()
            Form = New FRM_C22_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        ''' <summary>The slip kind (radJyu, radUri, radHtu, radSir) and the file's columns, by caption, in order.</summary>
        Public Sub Choose(ByVal PI_Kind As String, ParamArray PI_Columns() As String)
            Ctl(Of RadioButton)(PI_Kind).Checked = True
            Ui.PumpFor(50)
            Dim clb As CheckedListBox = Ctl(Of CheckedListBox)("clbKoumoku")
            For i As Integer = 0 To clb.Items.Count - 1
                clb.SetItemChecked(i, False)
            Next
            For Each c As String In PI_Columns
                Dim found As Boolean = False
                For i As Integer = 0 To clb.Items.Count - 1
                    If clb.Items(i).ToString() = c Then
                        clb.SetItemChecked(i, True)
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then Throw New ArgumentException("no column " & c)
            Next
        End Sub

        ''' <summary>The file named and F5 取込 pressed, its question answered Yes; returns the messages.</summary>
        Public Function Import(ByVal PI_File As String) As String
            Ctl(Of TextBox)("txtFilePath").Text = PI_File
            Return Key(Keys.F5, DialogResult.Yes)
        End Function

        ''' <summary>A function key pressed, the questions answered; returns the messages shown since.</summary>
        Public Function Key(ByVal PI_Key As Keys, ParamArray PI_Answers() As DialogResult) As String
            Dim n As Integer = Driver.Messages.Count
            Driver.Answer(PI_Answers)
            Ui.PressKey(Form, PI_Key)
            Ui.PumpFor(300)
            Driver.Check()
            Return String.Join(" / ", Driver.Messages.Skip(n))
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
