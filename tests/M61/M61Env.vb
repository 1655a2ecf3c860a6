Imports System.IO
Imports MiteRio

Namespace M61

    ''' <summary>
    ''' What FkHb_M61.exe has after FK01_Initialize, for tests that run its code in this process: the
    ''' start values of the menu (company 0001, login 9999, a terminal of the tests TM61, program M61), the
    ''' folders (templates from the build's Xls folder, settings and output in a temporary folder),
    ''' FK01.gcnnMain on the database stand-in named by FkHb.ini, the company, program name and
    ''' operating settings. Db is a second connection for the tests' own rows and checks. The database
    ''' itself is the one that build-and-test.sh re-creates (tools/db.sh reset) before the tests run.
    ''' </summary>
    Public Module M61Env

        Public Const KaiCd As String = "0001"
        Public Const InpMan As String = "9999"

        Private m_ready As Boolean
        Private m_db As Com01
        Private m_work As String
        Private m_main As Com01
        Private m_kaiRyk As String
        Private m_caption As String
        Private m_pgNm As String

        ''' <summary>A connection of the tests' own (not FK01.gcnnMain).</summary>
        Public ReadOnly Property Db As Com01
            Get
                Init()
                Return m_db
            End Get
        End Property

        ''' <summary>The folder of this test run's settings and output files.</summary>
        Public ReadOnly Property WorkDir As String
            Get
                Init()
                Return m_work
            End Get
        End Property

        ''' <summary>
        ''' Sets the start values and folders (every call: other tests may have changed them) and, the
        ''' first time, the connections and what FK01_Initialize reads from the database.
        ''' </summary>
        Public Sub Init()
            ' CodeBase, not Location: the runner may run a shadow copy of the assemblies elsewhere.
            Dim binDir As String = Path.GetDirectoryName(New Uri(GetType(FK01).Assembly.CodeBase).LocalPath)
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M61." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If

            FK01.gstrKaiCd = KaiCd
            FK01.gstrInpMan = InpMan
            FK01.gstrTanmatu = "TM61"
            FK01.gstrTanmatuName = "PCM61"
            FK01.gstrPgID = "M61"
            FK01.gstrExeDirNm = binDir
            FK01.gstrDirNm = binDir
            FK01.gstrXlsDirNm = Path.Combine(binDir, "Xls")
            FK01.gstrImgDirNm = Path.Combine(binDir, "Img")
            FK01.gstrRepDirNm = Path.Combine(m_work, "Rep")
            FK01.gstrRegDirNm = Path.Combine(m_work, "Reg")
            FK01.gstrMyRegDirNm = Path.Combine(FK01.gstrRegDirNm, FK01.gstrTanmatu)
            FK01.gstrMyTmpDirNm = Path.Combine(m_work, "Tmp")
            FK01.gstrMyLogDirNm = Path.Combine(m_work, "Log")
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & FK01.gstrPgID & ".ini")
            For Each d As String In New String() {FK01.gstrRepDirNm, FK01.gstrMyRegDirNm, FK01.gstrMyTmpDirNm, FK01.gstrMyLogDirNm}
                Directory.CreateDirectory(d)
            Next
            If m_ready Then
                FK01.gcnnMain = m_main
                FK01.gstrKaiRyk = m_kaiRyk
                FK01.gstrFormCaption = m_caption
                FK01.gstrPgNm = m_pgNm
                Exit Sub
            End If

            FK01.gcnnMain = Connect(Path.Combine(binDir, "FkHb.ini"))
            m_db = Connect(Path.Combine(binDir, "FkHb.ini"))

            Dim ds As New DataSet
            If m_db.ExecuteAdapter("SELECT KAISYA_NM, KAISYA_RYK FROM M02_KAISYA WHERE KAISYA_CD = @p0", ds, "", KaiCd) <> Com01Def.Com01Err.Ok Then
                Throw New InvalidOperationException("company " & KaiCd & " is not in the database (db/data.sql): " & m_db.ErrorMessage)
            End If
            FK01.gstrKaiRyk = CStr(ds.Tables(0).Rows(0)("KAISYA_RYK"))
            FK01.gstrFormCaption = "[" & KaiCd & "] " & CStr(ds.Tables(0).Rows(0)("KAISYA_NM"))
            ds = New DataSet
            If m_db.ExecuteAdapter("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "", FK01.gstrPgID) = Com01Def.Com01Err.Ok Then
                FK01.gstrPgNm = CStr(ds.Tables(0).Rows(0)("PG_NM"))
            End If
            Dim strErr As String = ""
            If FK01.FK01_GetUnyoInfoComm(strErr) < 0 Then Throw New InvalidOperationException(strErr)
            m_main = FK01.gcnnMain
            m_kaiRyk = FK01.gstrKaiRyk
            m_caption = FK01.gstrFormCaption
            m_pgNm = FK01.gstrPgNm
            m_ready = True
        End Sub

        ''' <summary>Gives the program id back as the test found it (other tests read the globals).</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
        End Sub

        Private Function Connect(ByVal PI_Ini As String) As Com01
            Dim server As String = "", database As String = "", user As String = "", pass As String = ""
            Com05.Com05_IniGet(PI_Ini, "DB", "Server", server)
            Com05.Com05_IniGet(PI_Ini, "DB", "Database", database)
            Com05.Com05_IniGet(PI_Ini, "DB", "UserID", user)
            Com05.Com05_IniGet(PI_Ini, "DB", "Password", pass)
            Dim cnn As New Com01
            If cnn.SetConnectionString("Data Source=" & server & ";Initial Catalog=" & database & ";User ID=" & user & ";Password=" & pass & ";Connect Timeout=15") <> 0 Then
                Throw New InvalidOperationException(cnn.ErrorMessage)
            End If
            Return cnn
        End Function

        ''' <summary>Runs a statement on Db; fails the test when it fails.</summary>
        Public Function Exec(ByVal PI_Sql As String, ParamArray PI_Values() As Object) As Integer
            Dim rows As Integer = 0
            Dim r As Com01Def.Com01Err = Db.RunSql(PI_Sql, rows, PI_Values)
            If r <> Com01Def.Com01Err.Ok Then Throw New InvalidOperationException(PI_Sql & ": " & r.ToString() & " " & Db.ErrorMessage)
            Return rows
        End Function

        ''' <summary>The rows of a SELECT on Db (an empty table when none).</summary>
        Public Function Query(ByVal PI_Sql As String, ParamArray PI_Values() As Object) As DataTable
            Dim ds As New DataSet
            Dim r As Com01Def.Com01Err = Db.ExecuteAdapter(PI_Sql, ds, "T", PI_Values)
            If r = Com01Def.Com01Err.Inv Then
                If ds.Tables.Contains("T") Then Return ds.Tables("T")
                Return New DataTable("T")
            End If
            If r <> Com01Def.Com01Err.Ok Then Throw New InvalidOperationException(PI_Sql & ": " & r.ToString() & " " & Db.ErrorMessage)
            Return ds.Tables("T")
        End Function

    End Module

End Namespace
