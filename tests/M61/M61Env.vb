Imports System.IO
Imports MiteRio

Namespace M61

    ''' <summary>
    ''' What FkHb_M61.exe has after FK01_Initialize, for tests that run its code in this process: the
    ''' start values of the menu (company 0001, login 9999, a terminal of the tests TM61, program M61), the
    ''' folders (templates from the build's Xls folder, settings and output in a temporary folder),
    ''' FK01.gcnnMain on the database stand-in named by FkHb.ini, the company, program name and
    ''' operating settings (TestEnv, whose Db, Exec and Query the tests use for their own rows and
    ''' checks).
    ''' </summary>
    Public Module M61Env

        Private m_ready As Boolean
        Private m_work As String
        Private m_main As Com01
        Private m_kaiRyk As String
        Private m_caption As String
        Private m_pgNm As String

        ''' <summary>The folder of this test run's settings and output files.</summary>
        Public ReadOnly Property WorkDir As String
            Get
                Init()
                Return m_work
            End Get
        End Property

        ''' <summary>
        ''' Sets the start values and folders (every call: other tests may have changed them) and, the
        ''' first time, the connection and what FK01_Initialize reads from the database.
        ''' </summary>
        Public Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M61." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If

            TestEnv.SetStartValues("TM61", "PCM61", "M61", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & FK01.gstrPgID & ".ini")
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

        ''' <summary>Gives the program id and the rows back as the test found them (other tests read both).</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            M61Data.PutBack()
        End Sub

    End Module

End Namespace
