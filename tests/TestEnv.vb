Imports System.IO
Imports System.Reflection
Imports MiteRio

''' <summary>
''' What the test groups' environments (MenuEnv, M61Env) share: the company and login that the menu
''' starts the programs with, FK01's start values and folders as FK01_Initialize sets them, the
''' company and operating settings read from the database, and Db, a connection of the tests' own
''' (not FK01.gcnnMain) to the database stand-in named by FkHb.ini, for their own rows and checks.
''' The database itself is the one that build-and-test.sh re-creates (tools/db.sh reset) before the
''' tests run.
''' </summary>
Public Module TestEnv

    Public Const KaiCd As String = "0001"
    Public Const InpMan As String = "9999"

    Private m_db As Com01

    ''' <summary>The tests' build folder (where FkHb.ini and the programs are).</summary>
    Public ReadOnly Property BinDir As String
        Get
            ' CodeBase, not Location: the runner may run a shadow copy of the assemblies elsewhere.
            Return Path.GetDirectoryName(New Uri(GetType(TestEnv).Assembly.CodeBase).LocalPath)
        End Get
    End Property

    ''' <summary>A connection of the tests' own (not FK01.gcnnMain).</summary>
    Public ReadOnly Property Db As Com01
        Get
            If m_db Is Nothing Then m_db = Connect()
            Return m_db
        End Get
    End Property

    ''' <summary>
    ''' FK01's start values of a program that the menu started on terminal PI_Tanmatu (company KaiCd,
    ''' login InpMan): the program folder PI_ExeDir with its Xls and Img folders; the report,
    ''' settings, temporary and log folders in PI_WorkDir (created).
    ''' </summary>
    Public Sub SetStartValues(ByVal PI_Tanmatu As String, ByVal PI_TanmatuName As String, ByVal PI_PgID As String, ByVal PI_ExeDir As String, ByVal PI_WorkDir As String)
        FK01.gstrKaiCd = KaiCd
        FK01.gstrInpMan = InpMan
        FK01.gstrTanmatu = PI_Tanmatu
        FK01.gstrTanmatuName = PI_TanmatuName
        FK01.gstrPgID = PI_PgID
        FK01.gstrExeDirNm = PI_ExeDir
        FK01.gstrDirNm = PI_ExeDir
        FK01.gstrXlsDirNm = Path.Combine(PI_ExeDir, "Xls")
        FK01.gstrImgDirNm = Path.Combine(PI_ExeDir, "Img")
        FK01.gstrRepDirNm = Path.Combine(PI_WorkDir, "Rep")
        FK01.gstrRegDirNm = Path.Combine(PI_WorkDir, "Reg")
        FK01.gstrMyRegDirNm = Path.Combine(FK01.gstrRegDirNm, PI_Tanmatu)
        FK01.gstrMyTmpDirNm = Path.Combine(PI_WorkDir, "Tmp")
        FK01.gstrMyLogDirNm = Path.Combine(PI_WorkDir, "Log")
        For Each d As String In New String() {FK01.gstrRepDirNm, FK01.gstrMyRegDirNm, FK01.gstrMyTmpDirNm, FK01.gstrMyLogDirNm}
            Directory.CreateDirectory(d)
        Next
    End Sub

    ''' <summary>
    ''' What FK01_Initialize reads from the database for company KaiCd (on FK01.gcnnMain, which the
    ''' caller has connected): its short name, the form caption, the operating settings.
    ''' </summary>
    Public Sub ReadCompany()
        Dim dt As DataTable = Query("SELECT KAISYA_NM, KAISYA_RYK FROM M02_KAISYA WHERE KAISYA_CD = @p0", KaiCd)
        If dt.Rows.Count = 0 Then Throw New InvalidOperationException("company " & KaiCd & " is not in the database (db/data.sql)")
        FK01.gstrKaiRyk = CStr(dt.Rows(0)("KAISYA_RYK"))
        FK01.gstrFormCaption = "[" & KaiCd & "] " & CStr(dt.Rows(0)("KAISYA_NM"))
        Dim strErr As String = ""
        If FK01.FK01_GetUnyoInfoComm(strErr) < 0 Then Throw New InvalidOperationException(strErr)
    End Sub

    ''' <summary>Every FK01 global as it is now (RestoreGlobals puts them back).</summary>
    Public Function SaveGlobals() As Dictionary(Of FieldInfo, Object)
        Dim saved As New Dictionary(Of FieldInfo, Object)
        For Each f As FieldInfo In GetType(FK01).GetFields(BindingFlags.Public Or BindingFlags.Static)
            If Not f.IsLiteral AndAlso Not f.IsInitOnly Then saved(f) = f.GetValue(Nothing)
        Next
        Return saved
    End Function

    ''' <summary>
    ''' Puts the FK01 globals of SaveGlobals back, after closing FK01.gcnnMain when the test made a
    ''' new one.
    ''' </summary>
    Public Sub RestoreGlobals(ByVal PI_Saved As Dictionary(Of FieldInfo, Object))
        If FK01.gcnnMain IsNot Nothing AndAlso Not PI_Saved.ContainsValue(FK01.gcnnMain) Then FK01.gcnnMain.Close()
        For Each kv As KeyValuePair(Of FieldInfo, Object) In PI_Saved
            kv.Key.SetValue(Nothing, kv.Value)
        Next
    End Sub

    ''' <summary>A new connection to the database that FkHb.ini names.</summary>
    Public Function Connect() As Com01
        Dim ini As String = Path.Combine(BinDir, "FkHb.ini")
        Dim server As String = "", database As String = "", user As String = "", pass As String = ""
        Com05.Com05_IniGet(ini, "DB", "Server", server)
        Com05.Com05_IniGet(ini, "DB", "Database", database)
        Com05.Com05_IniGet(ini, "DB", "UserID", user)
        Com05.Com05_IniGet(ini, "DB", "Password", pass)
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

    ''' <summary>The texts of every filled cell of a saved workbook (all its sheets, in order).</summary>
    Public Function BookTexts(ByVal PI_Path As String) As List(Of String)
        Dim lst As New List(Of String)
        Using p As New OfficeOpenXml.ExcelPackage(New FileInfo(PI_Path))
            For Each ws As OfficeOpenXml.ExcelWorksheet In p.Workbook.Worksheets
                If ws.Dimension Is Nothing Then Continue For
                For Each c As OfficeOpenXml.ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                    If c.Value IsNot Nothing Then lst.Add(c.Text)
                Next
            Next
        End Using
        Return lst
    End Function

End Module
