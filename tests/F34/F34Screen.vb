Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace F34

    ''' <summary>
    ''' ハンディ連携処理 (F34) as the menu starts it: FK01 as FK01_Initialize leaves it (company
    ''' 0001, login 9999, terminal TF34, program F34), the handheld database's HandyDB.udl in the
    ''' settings folder (from the build's bin/Reg), the screen FRM_F34_001 on the tests' UI thread
    ''' with a ModalDriver for its messages; Hdb is a connection of the tests' own to that database.
    ''' </summary>
    Public NotInheritable Class F34Screen
        Implements IDisposable

        Private Shared m_work As String
        Private Shared m_main As Com01
        Private Shared m_hdb As Com01

        Public ReadOnly Form As FRM_F34_001
        Public ReadOnly Driver As New ModalDriver

        Public Shared Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F34." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TF34", "PCF34", "F34", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_F34.ini")
            File.Copy(Path.Combine(TestEnv.BinDir, "Reg", "HandyDB.udl"), Path.Combine(FK01.gstrRegDirNm, "HandyDB.udl"), True)
            If m_main Is Nothing Then m_main = TestEnv.Connect()
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
        End Sub

        ''' <summary>The tests' connection to the handheld database.</summary>
        Public Shared ReadOnly Property Hdb As Com01
            Get
                If m_hdb Is Nothing Then
                    Init()
                    m_hdb = New Com01
                    m_hdb.SetConnectionString("", Path.Combine(FK01.gstrRegDirNm, "HandyDB.udl"))
                End If
                Return m_hdb
            End Get
        End Property

        Public Shared Sub HExec(ByVal PI_Sql As String, ParamArray PI_Values() As Object)
            Dim r As Com01Def.Com01Err = Hdb.RunSql(PI_Sql, 0, PI_Values)
            If r <> Com01Def.Com01Err.Ok Then Throw New InvalidOperationException(PI_Sql & ": " & r.ToString() & " " & Hdb.ErrorMessage)
        End Sub

        Public Shared Function HQuery(ByVal PI_Sql As String, ParamArray PI_Values() As Object) As DataTable
            Dim ds As New DataSet
            Dim r As Com01Def.Com01Err = Hdb.ExecuteAdapter(PI_Sql, ds, "T", PI_Values)
            If r < 0 Then Throw New InvalidOperationException(PI_Sql & ": " & Hdb.ErrorMessage)
            Return ds.Tables("T")
        End Function

        ''' <summary>The handheld tables emptied (the inspections, tracking numbers and copies).</summary>
        Public Shared Sub ClearHandy()
            For Each t As String In New String() {"H01_SYUKKA", "H02_HENKYAK", "H03_TUISEKI", "H04_NYUKA", "H05_TANA", "D21_HTU_HD", "M52_HIN"}
                HExec("DELETE FROM " & t)
            Next
        End Sub

        ''' <summary>What the runs wrote under the test terminal's PC name taken away: the slips, their logs, totals and stock.</summary>
        Public Shared Sub ClearWritten()
            For Each t As String In New String() {"D31_SIR_HD", "D32_SIR_BD", "DR31_SIR_HD_LOG", "DR32_SIR_BD_LOG", "D41_NYUSYU_HD", "D42_NYUSYU_BD", "DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG",
                                                  "D13_URI_HENKYAK", "DR11_URI_HD_LOG", "R11_URINYUKN", "R12_SEIQ", "R21_SIRSHA", "R22_SIHA", "R31_SOUKO_HIN"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND MNT_PC_NM = 'PCF34'", TestEnv.KaiCd)
            Next
        End Sub

        Public Sub New()
            Init()
            Form = New FRM_F34_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        ''' <summary>処理実行 (F5): the run and its completion box; returns the screen's error text.</summary>
        Public Function Run() As String
            Dim n As Integer = Driver.Messages.Count
            Ui.PressKey(Form, Keys.F5)
            Ui.Pump(Function() Driver.Messages.Count > n AndAlso Form.Enabled, 120000, "the run to end")
            Ui.PumpFor(100)
            Return Ui.Find(Of RichTextBox)(Form, "RichTextBox1").Text
        End Function

        ''' <summary>
        ''' 中継ﾃﾞｰﾀ確認: the title's context menu (right click), its item, the password typed into the
        ''' InputBox; returns the relay-data screen that opened, or Nothing.
        ''' </summary>
        Public Function OpenRelayData(ByVal PI_Password As String) As FRM_F34_002
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' VB's InputBox is a plain Form with a text box and OK.
                                       If f.GetType() Is GetType(Form) AndAlso f.Visible Then
                                           t.Stop()
                                           f.Controls.OfType(Of TextBox)().First().Text = PI_Password
                                           f.DialogResult = DialogResult.OK
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            Dim title As Control = Ui.Find(Of Panel)(Form, "pnlTitle")
            Ui.CallPrivate(Form, "pnlTitle_MouseDown", title, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Ui.ClickItem(Ui.Member(Of ToolStripMenuItem)(Form, "中継ﾃﾞｰﾀ確認ToolStripMenuItem"))
            t.Dispose()
            Ui.PumpFor(200)
            For Each f As Form In Application.OpenForms
                If TypeOf f Is FRM_F34_002 Then Return DirectCast(f, FRM_F34_002)
            Next
            Return Nothing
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
