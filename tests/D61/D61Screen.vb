Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports MiteRio

Namespace D61

    ''' <summary>
    ''' What FkHb_D61.exe has after FK01_Initialize (company 0001, login 9999, a terminal of the tests
    ''' TD61, program D61, output in a temporary folder, FK01.gcnnMain on the database stand-in), and
    ''' the rows the tests work on: repair slip 900002 of db/data.sql (R0002 in warehouse 0001,
    ''' 修理中) put back, the slips the tests saved and their stock movements taken away.
    ''' </summary>
    Public Module D61Env

        Public Const SeedDataNo As Integer = 900002
        Public Const Hin As String = "R0002"
        Public Const Souko As String = "0001"

        Private m_work As String
        Private m_main As Com01

        Public Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D61." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TD61", "PCD61", "D61", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_D61.ini")
            FK01.gstrAddParam = New String() {"PCD61"}
            If m_main Is Nothing Then
                m_main = TestEnv.Connect()
                FK01.gcnnMain = m_main
                TestEnv.ReadCompany()
            End If
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
            FK01.gstrPgNm = "修理入力"
            Clear()
        End Sub

        ''' <summary>Slips saved by the tests (DATA_NO below the seed rows) and their stock movements go; 900002 and the seed's A12 movements of 900001 / 900002 are put back.</summary>
        Public Sub Clear()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = 'A'", kai)
            TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF, URI_DATA_NO, MNT_PG_ID, INPMAN)" &
                         " VALUES (@p0, @p1, 'R0003', '20261204', '20261204', 'A', 900001, 'A12', '', -1, 0, 0, '', '9999'), (@p0, @p1, @p2, '20261210', '20261210', 'A', @p3, 'A12', '', -1, 0, 0, '', '9999')",
                         kai, Souko, Hin, SeedDataNo)
            TestEnv.Exec("DELETE FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO < 900000", kai)
            TestEnv.Exec("DELETE FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", kai, SeedDataNo)
            TestEnv.Exec("INSERT INTO D61_SYURI (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, TOKSK_CD, DENKU_CD, SYURI_STATE, HIN_CD, HIN_NM1, TAN_CD, JIGYOU_CD, SUR, KIN, SOUKO_CD, START_YMD, END_YMD, SYRSK_NM1, SYRSK_ADR1, SYRSK_TELNO, NAIYOU, INPMAN)" &
                         " VALUES (@p0, @p1, '20270331', '20261231', '20261210', @p1, '', 'A10', 1, @p2, N'高所作業台', '9999', '01', 1, 5000, @p3, '20261210', '20261220', N'東京修理工房', N'東京都品川区1-2-3', '03-0000-0002', N'モーター交換', '9999')",
                         kai, SeedDataNo, Hin, Souko)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD61'", kai)
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D61'", kai)
        End Sub

        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            FK01.gstrAddParam = New String() {""}
        End Sub

        ''' <summary>The repair slips (DATA_NO, DEN_NO, SYURI_STATE, HIN_CD, SOUKO_CD, SUR, SYRSK_NM1, START_YMD, END_YMD), by DATA_NO.</summary>
        Public Function Slips() As DataTable
            Return TestEnv.Query("SELECT DATA_NO, DEN_NO, DEN_YMD, SYURI_STATE, HIN_CD, SOUKO_CD, SUR, SYRSK_NM1, START_YMD, END_YMD, DENKU_CD FROM D61_SYURI WHERE KAISYA_CD = @p0 ORDER BY DATA_NO", TestEnv.KaiCd)
        End Function

        Public Function Slip(ByVal PI_DataNo As Integer) As DataRow
            Dim dt As DataTable = TestEnv.Query("SELECT DATA_NO, DEN_NO, SYURI_STATE, SUR, SYRSK_NM1, KEKKA FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        ''' <summary>The stock movements a repair slip posted ("A12:-1|A11:1" by DENKU_CD).</summary>
        Public Function Moves(ByVal PI_DataNo As Integer) As String
            Dim dt As DataTable = TestEnv.Query("SELECT DENKU_CD, SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = 'A' AND DATA_NO = @p1 ORDER BY DENKU_CD DESC", TestEnv.KaiCd, PI_DataNo)
            Dim parts As New List(Of String)
            For Each r As DataRow In dt.Rows
                parts.Add(CStr(r("DENKU_CD")) & ":" & CDec(r("SUR")).ToString("0"))
            Next
            Return String.Join("|", parts)
        End Function

    End Module

    ''' <summary>
    ''' The D61 screen as its start shows it (FRM_D61_001 on the test's UI thread), with its controls
    ''' found by name, a ModalDriver for its questions and dialogs, and the wait for its save worker.
    ''' </summary>
    Public NotInheritable Class D61Screen
        Implements IDisposable

        Public ReadOnly Form As FRM_D61_001
        Public ReadOnly Driver As New ModalDriver

        ''' <param name="PI_Init">False: the start values the test set (a caller's command line) stay.</param>
        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            If PI_Init Then D61Env.Init()
            Form = New FRM_D61_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 20000, "the screen to show")
            Ui.PumpFor(200)
        End Sub

        Public Function Txt(ByVal PI_Name As String) As Control
            Return Ui.Find(Of Control)(Form, PI_Name)
        End Function

        ''' <summary>The screen's mode (FRM_D61_001.MyMode as its name: Add_1, Add_2, Edit_1 ...).</summary>
        Public ReadOnly Property Mode As String
            Get
                Return Ui.Member(Of Object)(Form, "m_Mode").ToString()
            End Get
        End Property

        Public Sub WaitIdle(Optional ByVal PI_What As String = "the save")
            Dim bgw As BackgroundWorker = Ui.Member(Of BackgroundWorker)(Form, "bgwKousin")
            Ui.Pump(Function() Not bgw.IsBusy, 30000, PI_What)
            Ui.PumpFor(200)
        End Sub

        ''' <summary>A function key pressed on the screen (its button's job runs), then the save finishes.</summary>
        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>Types into a box and presses a key there (Enter, F4 ...), as a user does.</summary>
        Public Sub Enter(ByVal PI_Name As String, ByVal PI_Text As String, Optional ByVal PI_Key As Keys = Keys.Enter)
            Dim c As Control = Txt(PI_Name)
            c.Focus()
            c.Text = PI_Text
            SetModified(c)
            Ui.PressKey(c, PI_Key)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>Types into a box and leaves it (its Validating runs, as on Tab).</summary>
        Public Sub Type(ByVal PI_Name As String, ByVal PI_Text As String)
            Dim c As Control = Txt(PI_Name)
            c.Focus()
            c.Text = PI_Text
            SetModified(c)
            Dim ev As New CancelEventArgs
            Dim m As Reflection.MethodInfo = GetType(FRM_D61_001).GetMethod(PI_Name & "_Validating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If m IsNot Nothing Then m.Invoke(Form, New Object() {c, ev})
            Ui.PumpFor(50)
        End Sub

        Private Shared Sub SetModified(ByVal PI_Ctl As Control)
            Dim p As Reflection.PropertyInfo = PI_Ctl.GetType().GetProperty("Modified")
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(PI_Ctl, True, Nothing)
        End Sub

        ''' <summary>Clicks one of the state radios (radReserve, radRepair, radMaint, radRepMaint_End).</summary>
        Public Sub State(ByVal PI_Radio As String)
            Dim r As RadioButton = Ui.Find(Of RadioButton)(Form, PI_Radio)
            r.Checked = True
            Ui.ClickControl(r)
            Ui.PumpFor(50)
        End Sub

        ''' <summary>新規: F7, Enter on the empty sales slip No, product / warehouse / repairer typed, the state clicked, F5.</summary>
        Public Sub AddSlip(ByVal PI_State As String, ByVal PI_RepNm As String)
            Key(Keys.F7)
            Enter("txtUriDenNo", "")
            Type("txtHinCd", D61Env.Hin)
            Type("txtSoukoCd", D61Env.Souko)
            Txt("txtRepNm1").Text = PI_RepNm
            State(PI_State)
            ' R0002 stands below its minimum stock in db/data.sql: the question is answered Yes.
            Driver.Answer(DialogResult.Yes)
            Key(Keys.F5)
        End Sub

        ''' <summary>修正 (F8) or 削除 (F9) of a slip: the key pressed, the slip number typed and Enter.</summary>
        Public Sub OpenSlip(ByVal PI_Key As Keys, ByVal PI_DenNo As String)
            Key(PI_Key)
            Enter("txtDenNo", PI_DenNo)
        End Sub

        ''' <summary>Closes the screen (its question answered Yes).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Driver.Answer(DialogResult.Yes, DialogResult.Yes)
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
