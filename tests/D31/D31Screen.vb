Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D31

    ''' <summary>
    ''' The D31 screen as its start shows it (FRM_D31_001 with the start's globals and the command line
    ''' that its caller writes), its controls found by name, a ModalDriver for its questions and
    ''' dialogs, and the rows that the tests use: supplier D31S01, its purchase order 310001, the sale
    ''' 310001 (customer D31T01) to be bought in, product A0001.
    ''' </summary>
    Public NotInheritable Class D31Screen
        Implements IDisposable

        Public Const Sirsk As String = "D31S01"
        Public Const Hin As String = "A0001"
        ' The grid's fields (their places in the line, as the screen's code names them).
        Public Const F_DEL As Integer = 0, F_HTU As Integer = 1, F_DENKU_RM As Integer = 3, F_HIN As Integer = 4, F_HINNM As Integer = 5, F_SUR As Integer = 9, F_MEI_END As Integer = 11, F_TANKA As Integer = 13, F_KIN As Integer = 14

        Private Shared m_work As String
        Public ReadOnly Form As FRM_D31_001
        Public ReadOnly Driver As New ModalDriver

        ''' <param name="PI_Init">False: the rows of the test stay as an earlier screen left them.</param>
        Public Sub New(ByVal PI_Init As Boolean, ParamArray PI_Args() As String)
            If PI_Init Then Init()
            Form = New FRM_D31_001(PI_Args)
            Form.Show()
            Ui.Pump(Function() Form.IsDisposed OrElse (Form.Visible AndAlso Form.IsHandleCreated), 20000, "the screen to show")
            Ui.PumpFor(200)
        End Sub

        Public Sub New(ParamArray PI_Args() As String)
            Me.New(True, PI_Args)
        End Sub

        ''' <summary>FkHb_D31.exe's globals after FK01_Initialize (terminal TD31), the test rows put back.</summary>
        Public Shared Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D31." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TD31", "PCTD31", "D31", TestEnv.BinDir, m_work)
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            Clear()
        End Sub

        ''' <summary>Takes the test supplier's purchase slips away and puts the order and the sale back as db/data.sql has them.</summary>
        Public Shared Sub Clear()
            Dim kai As String = TestEnv.KaiCd
            For Each t As String In New String() {"D32_SIR_BD", "DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG", "D33_SIR_HENKYAK", "R23_KESAI_YOTEI"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1)", kai, Sirsk)
            Next
            For Each t As String In New String() {"D91_HAISO", "R31_SOUKO_HIN"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '1' AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1)", kai, Sirsk)
            Next
            TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1", kai, Sirsk)
            TestEnv.Exec("UPDATE D22_HTU_BD SET NYUUKA_FL = 0 WHERE KAISYA_CD = @p0 AND HDATA_NO = 310001", kai)
            TestEnv.Exec("UPDATE D12_URI_BD SET SIR_DATA_NO = 0 WHERE KAISYA_CD = @p0 AND DATA_NO = 310001", kai)
            TestEnv.Exec("DELETE FROM D23_HTU_NYUUKA WHERE KAISYA_CD = @p0 AND HDATA_NO = 310001", kai)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property Mode As String
            Get
                Return Ui.Member(Of Object)(Form, "m_Mode").ToString()
            End Get
        End Property

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spd1").ActiveSheet
            End Get
        End Property

        Public Sub WaitIdle()
            Dim bgw As System.ComponentModel.BackgroundWorker = Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgwKousin")
            Ui.Pump(Function() Not bgw.IsBusy, 30000, "the save")
            Ui.PumpFor(300)
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            If Not Form.IsDisposed Then WaitIdle()
        End Sub

        ''' <summary>Types into a key box and presses Enter there, as a user does.</summary>
        Public Sub Enter(ByVal PI_Name As String, ByVal PI_Text As String)
            Dim c As Control = Ctl(Of Control)(PI_Name)
            c.Focus()
            c.Text = PI_Text
            Ui.PressKey(c, Keys.Enter)
            Ui.PumpFor(100)
        End Sub

        Private Function Pos(ByVal PI_Fld As Integer) As SpdComm2.gtypSpdFldInfo
            Return Ui.Member(Of SpdComm2.gtypSpdInfo)(Form, "m_SpdInfo").Fld(PI_Fld)
        End Function

        ''' <summary>Types a value into a field of the line starting at PI_Top and leaves the cell.</summary>
        Public Sub TypeInCell(ByVal PI_Top As Integer, ByVal PI_Fld As Integer, ByVal PI_Value As Object)
            Dim f As SpdComm2.gtypSpdFldInfo = Pos(PI_Fld)
            Sheet.SetActiveCell(PI_Top + f.Dan, f.Retu)
            Sheet.Cells(PI_Top + f.Dan, f.Retu).Value = PI_Value
            Dim spd As FpSpread = Ctl(Of FpSpread)("spd1")
            Ui.CallPrivate(Form, "spd1_LeaveCell", spd, New LeaveCellEventArgs(Nothing, PI_Top + f.Dan, f.Retu, PI_Top + f.Dan, f.Retu + 1))
            Ui.PumpFor(50)
        End Sub

        ''' <summary>Enters the 伝区 of the line at PI_Top and picks the kind PI_Name from the list shown over it.</summary>
        Public Sub PickKind(ByVal PI_Top As Integer, ByVal PI_Name As String)
            Dim f As SpdComm2.gtypSpdFldInfo = Pos(F_DENKU_RM)
            Sheet.SetActiveCell(PI_Top + f.Dan, f.Retu)
            Ui.CallPrivate(Form, "spd1_EnterCell", Ctl(Of FpSpread)("spd1"), New EnterCellEventArgs(Nothing, PI_Top + f.Dan, f.Retu))
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)("cboEditor_Denku")
            Assert.True(cbo.Visible, "the 伝区 list is not shown")
            cbo.Text = PI_Name
            Ui.PumpFor(50)
        End Sub

        Public Function Cell(ByVal PI_Top As Integer, ByVal PI_Fld As Integer) As Object
            Dim f As SpdComm2.gtypSpdFldInfo = Pos(PI_Fld)
            Return Sheet.Cells(PI_Top + f.Dan, f.Retu).Value
        End Function

        ''' <summary>The first row of the PI_Line-th grid line (0-based).</summary>
        Public Function LineTop(ByVal PI_Line As Integer) As Integer
            Return PI_Line * Ui.Member(Of SpdComm2.gtypSpdInfo)(Form, "m_SpdInfo").DanSuu
        End Function

        ''' <summary>F4 on the 発注No of the line at PI_Top, the look-up searched and its first order line chosen.</summary>
        Public Sub PickOrderLine(ByVal PI_Top As Integer)
            Dim f As SpdComm2.gtypSpdFldInfo = Pos(F_HTU)
            Sheet.SetActiveCell(PI_Top + f.Dan, f.Retu)
            Ctl(Of Control)("spd1").Focus()
            Driver.When(Of FRM_FK03_HTU_MEI)(Sub(l) Ui.ClickControl(Ui.Find(Of Control)(l, "btnSearch")),
                                             Sub(l) Ui.Pump(Function() Ui.Find(Of Control)(l, "btnSelect").Enabled, 10000, "the search"),
                                             Sub(l) Ui.ClickControl(Ui.Find(Of Control)(l, "btnSelect")))
            Ui.PressKey(Form, Keys.F4)
            Ui.Pump(Function() Driver.ScriptsDone, 20000, "the look-up")
            Ui.PumpFor(300)
        End Sub

        ''' <summary>新規 as a user enters it: the supplier and Enter, one product and quantity, F5 (the stock check closed).</summary>
        Public Sub AddSlip(ByVal PI_Sur As Decimal)
            Enter("txtSirskCd", Sirsk)
            TypeInCell(0, F_HIN, Hin)
            TypeInCell(0, F_SUR, PI_Sur)
            Driver.When(Of FRM_FK23)(Sub(f) f.Close())
            Key(Keys.F5)
        End Sub

        Public Shared Function Slips() As DataTable
            Return TestEnv.Query("SELECT DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, HDATA_NO, CNTER, INPMAN FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1 ORDER BY DATA_NO DESC", TestEnv.KaiCd, Sirsk)
        End Function

        Public Shared Function Lines(ByVal PI_DataNo As Integer) As DataTable
            Return TestEnv.Query("SELECT HIN_CD, SUR, TANKA, KIN, ZEI, DENKU_CD, HDATA_NO, HMEI_SEQ, MEI_END_YMD, INPMAN FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_DataNo)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Form.Close()
                    Ui.PumpFor(100)
                    Form.Dispose()
                End If
            Finally
                Driver.Dispose()
            End Try
        End Sub

    End Class

End Namespace
