Imports System.IO
Imports MiteRio

Namespace D11

    ''' <summary>
    ''' What FkHb_D11.exe has after FK01_Initialize, for tests that run its code in this process: the
    ''' menu's start values (company 0001, login 9999, a terminal of the tests TD11, program D11), the
    ''' folders (settings and output in a temporary folder), FK01.gcnnMain on the database stand-in,
    ''' the company and the operating settings.
    ''' </summary>
    Public Module D11Env

        Private m_ready As Boolean
        Private m_work As String
        Private m_main As Com01
        Private m_kaiRyk As String
        Private m_caption As String
        Private m_pgNm As String

        Public Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D11." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If

            TestEnv.SetStartValues("TD11", "PCD11", "D11", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & FK01.gstrPgID & ".ini")
            FK01.gstrAddParam = New String() {"PCD11"}
            If m_ready Then
                FK01.gcnnMain = m_main
                FK01.gstrKaiRyk = m_kaiRyk
                FK01.gstrFormCaption = m_caption
                FK01.gstrPgNm = m_pgNm
                Exit Sub
            End If

            FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            Dim pg As DataTable = TestEnv.Query("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", FK01.gstrPgID)
            If pg.Rows.Count > 0 Then FK01.gstrPgNm = CStr(pg.Rows(0)("PG_NM"))
            m_main = FK01.gcnnMain
            m_kaiRyk = FK01.gstrKaiRyk
            m_caption = FK01.gstrFormCaption
            m_pgNm = FK01.gstrPgNm
            m_ready = True
        End Sub

        ''' <summary>Gives the program id back as the test found it (other tests read the globals).</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            FK01.gstrAddParam = New String() {""}
        End Sub

    End Module

End Namespace
