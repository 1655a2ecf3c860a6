Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' The database class behind FK01.gcnnMain and the data classes: one SQL Server connection
''' through System.Data.SqlClient, opened on first use, with at most one transaction.
''' Every call answers a Com01Err: an empty result is Inv, a duplicate key PrKeyErr, a lock
''' time-out or deadlock LockErr, any other failure Ers with the text in ErrorMessage.
''' </summary>
Public Class Com01
    Implements IDisposable

    ''' <summary>ロック待ちの上限（ミリ秒）。超えると SQL Server は 1222 を返す。</summary>
    Private Const C_LOCK_TIMEOUT As Integer = 10000

    Public m_DBServerFl As Com01Def.genmDBServerFl = Com01Def.genmDBServerFl.LAN
    Public m_logDir As String = ""
    Public m_logFileNm As String = ""

    Private m_ConnectionString As String = ""
    Private m_Cnn As SqlConnection
    Private m_Trn As SqlTransaction
    Private m_ErrorMessage As String = ""

    ''' <summary>接続先データベース名</summary>
    Public ReadOnly Property DatabaseNm As String
        Get
            If m_ConnectionString = "" Then Return ""
            Return New SqlConnectionStringBuilder(m_ConnectionString).InitialCatalog
        End Get
    End Property

    ''' <summary>直前のエラー内容</summary>
    Public ReadOnly Property ErrorMessage As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Sets the connection string, or reads it from an OLE DB .udl file when PI_ConStr is empty.
    ''' Returns 0, or -1 with ErrorMessage set.
    ''' </summary>
    Public Function SetConnectionString(ByVal PI_ConStr As String, Optional ByVal PI_UdlPath As String = "") As Integer
        Try
            m_ErrorMessage = ""
            If PI_ConStr = "" Then
                ' A .udl holds one OLE DB init string; SqlClient takes it without the provider keys.
                For Each strLine As String In File.ReadAllLines(PI_UdlPath)
                    If strLine.IndexOf("Data Source", StringComparison.OrdinalIgnoreCase) >= 0 Then PI_ConStr = strLine
                Next
                Dim bld As New System.Data.Common.DbConnectionStringBuilder()
                bld.ConnectionString = PI_ConStr
                For Each strKey As String In New String() {"Provider", "Persist Security Info", "Auto Translate", "Use Procedure for Prepare", "Packet Size", "Use Encryption for Data", "Tag with column collation when possible"}
                    bld.Remove(strKey)
                Next
                PI_ConStr = bld.ConnectionString
            End If
            m_ConnectionString = New SqlConnectionStringBuilder(PI_ConStr).ConnectionString
            Close()
            Return 0
        Catch ex As Exception
            m_ErrorMessage = "接続文字列の設定に失敗しました。" & vbCrLf & ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs a SELECT and fills PO_Ds (a new table named PI_TableNm, or "Table"). Inv when the
    ''' filled table has no rows.
    ''' </summary>
    Public Function ExecuteAdapter(ByVal PI_Sql As String, ByRef PO_Ds As DataSet, Optional ByVal PI_TableNm As String = "") As Com01Def.Com01Err
        Return ExecuteAdapter(PI_Sql, PO_Ds, PI_TableNm, New Object() {})
    End Function

    ''' <summary>
    ''' ExecuteAdapter with the values of the parameters @p0, @p1, ... in PI_Sql.
    ''' </summary>
    Public Function ExecuteAdapter(ByVal PI_Sql As String, ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByVal ParamArray PI_Values() As Object) As Com01Def.Com01Err
        Try
            m_ErrorMessage = ""
            If PO_Ds Is Nothing Then PO_Ds = New DataSet
            Using cmd As SqlCommand = NewCommand(PI_Sql, PI_Values)
                Using da As New SqlDataAdapter(cmd)
                    Dim strTable As String = If(PI_TableNm = "", "Table", PI_TableNm)
                    If da.Fill(PO_Ds, strTable) = 0 Then Return Com01Def.Com01Err.Inv
                End Using
            End Using
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return ToErr(ex, PI_Sql)
        End Try
    End Function

    ''' <summary>
    ''' Runs an INSERT, UPDATE, DELETE or other statement; PO_Rows gets the affected row count.
    ''' </summary>
    Public Function RunSql(ByVal PI_Sql As String, Optional ByRef PO_Rows As Integer = 0) As Com01Def.Com01Err
        Return RunSql(PI_Sql, PO_Rows, New Object() {})
    End Function

    ''' <summary>
    ''' RunSql with the values of the parameters @p0, @p1, ... in PI_Sql.
    ''' </summary>
    Public Function RunSql(ByVal PI_Sql As String, ByRef PO_Rows As Integer, ByVal ParamArray PI_Values() As Object) As Com01Def.Com01Err
        Try
            m_ErrorMessage = ""
            Using cmd As SqlCommand = NewCommand(PI_Sql, PI_Values)
                PO_Rows = cmd.ExecuteNonQuery()
            End Using
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return ToErr(ex, PI_Sql)
        End Try
    End Function

    ''' <summary>
    ''' The server's clock as "yyyy/MM/dd HH:mm:ss", or "yyyy/MM/dd" with PI_DateOnly.
    ''' </summary>
    Public Function GetSvrTime(Optional ByVal PI_DateOnly As Boolean = False) As String
        Using cmd As SqlCommand = NewCommand("SELECT GETDATE()")
            Dim dtNow As Date = CDate(cmd.ExecuteScalar())
            Return dtNow.ToString(If(PI_DateOnly, "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss"), Globalization.CultureInfo.InvariantCulture)
        End Using
    End Function

    Public Function BeginTrans() As Com01Def.Com01Err
        Try
            m_ErrorMessage = ""
            m_Trn = Connection().BeginTransaction()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return ToErr(ex, "BEGIN TRANSACTION")
        End Try
    End Function

    Public Function Commit() As Com01Def.Com01Err
        Return EndTrans(True)
    End Function

    Public Function RollBack() As Com01Def.Com01Err
        Return EndTrans(False)
    End Function

    Private Function EndTrans(ByVal PI_Commit As Boolean) As Com01Def.Com01Err
        Try
            m_ErrorMessage = ""
            If m_Trn Is Nothing Then Return Com01Def.Com01Err.Ok
            If PI_Commit Then m_Trn.Commit() Else m_Trn.Rollback()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return ToErr(ex, If(PI_Commit, "COMMIT", "ROLLBACK"))
        Finally
            If m_Trn IsNot Nothing Then m_Trn.Dispose()
            m_Trn = Nothing
        End Try
    End Function

    Public Sub Close()
        If m_Trn IsNot Nothing Then m_Trn.Dispose()
        m_Trn = Nothing
        If m_Cnn IsNot Nothing Then m_Cnn.Dispose()
        m_Cnn = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    Private Function Connection() As SqlConnection
        If m_Cnn Is Nothing OrElse m_Cnn.State <> ConnectionState.Open Then
            If m_Cnn IsNot Nothing Then m_Cnn.Dispose()
            m_Trn = Nothing
            m_Cnn = New SqlConnection(m_ConnectionString)
            m_Cnn.Open()
            Using cmd As New SqlCommand("SET LOCK_TIMEOUT " & C_LOCK_TIMEOUT, m_Cnn)
                cmd.ExecuteNonQuery()
            End Using
        End If
        Return m_Cnn
    End Function

    Private Function NewCommand(ByVal PI_Sql As String, ByVal ParamArray PI_Values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(PI_Sql, Connection(), m_Trn)
        cmd.CommandTimeout = Com01Def.C_sqlTimeout
        For i As Integer = 0 To PI_Values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(PI_Values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Maps an exception to its Com01Err by SQL Server's error number, keeps its text in
    ''' ErrorMessage and appends it to the error log when m_logDir is set.
    ''' </summary>
    Private Function ToErr(ByVal ex As Exception, ByVal PI_Sql As String) As Com01Def.Com01Err
        m_ErrorMessage = ex.Message
        Dim udtErr As Com01Def.Com01Err = Com01Def.Com01Err.Ers
        Dim sqlEx As SqlException = TryCast(ex, SqlException)
        If sqlEx IsNot Nothing Then
            Select Case sqlEx.Number
                Case 2627, 2601
                    udtErr = Com01Def.Com01Err.PrKeyErr
                Case 1222, 1205
                    udtErr = Com01Def.Com01Err.LockErr
            End Select
        End If
        If m_logDir <> "" AndAlso m_logFileNm <> "" Then
            Try
                Directory.CreateDirectory(m_logDir)
                File.AppendAllText(Path.Combine(m_logDir, m_logFileNm), Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & ex.Message & vbTab & PI_Sql & vbCrLf)
            Catch
            End Try
        End If
        Return udtErr
    End Function

End Class
