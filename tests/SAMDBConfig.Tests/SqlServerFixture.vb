Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Starts the SQL Server stand-in on a fresh data folder, where this assembly's App.config points
''' the wizard, and stops it after the tests.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    ''' <summary>
    ''' Each fixture gets its own folder under the temp path, named from a new GUID in "N" form (32
    ''' hex digits, no hyphens), so runs never share a database file.
    ''' </summary>
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "samdb-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this string, built from the
    ''' App.config setting plus the catalog and login, is ready when New splits its data source.
    ''' </summary>
    Public ReadOnly ConnectionString As String = Setting() & ";Initial Catalog=ServiceManager;User ID=sa;Password=YOUR_SA_PASSWORD"
    Private ReadOnly _oServer As Process

    ''' <summary>The wizard's connection setting in this assembly's App.config.</summary>
    Public Shared Function Setting() As String
        Return CType(ConfigurationManager.GetSection("applicationSettings/SAMDBConfig.My.MySettings"), ClientSettingsSection).Settings.Get("LANNELIA_SAM").Value.ValueXml.InnerText
    End Function

    Public Sub New()
        ' The data source must have the form "host,port": element 0 is dialled and element 1 is
        ' the port, and without a comma vServer(1) throws IndexOutOfRangeException.
        Dim vServer() As String = New SqlConnectionStringBuilder(ConnectionString).DataSource.Split(","c)
        Dim sBase As String = AppDomain.CurrentDomain.BaseDirectory
        ' Five ".." steps climb from the test output folder to the repository root; with a base of
        ' .../tests/SAMDBConfig.Tests/bin/Debug/<framework>/, Parent.Name is "Debug", so the
        ' server build of the same configuration is picked.
        Dim sServer As String = Path.GetFullPath(Path.Combine(sBase, "..", "..", "..", "..", "..", "stubs", "SqlServer", "bin", New DirectoryInfo(sBase).Parent.Name, "net10.0", "SqlServer.dll"))
        ' The DLL path and data folder are quoted so paths with spaces stay single arguments.
        _oServer = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}""", sServer, vServer(1), DataFolder)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Polls up to 100 times with 100 ms pauses, about ten seconds, before giving up.
        For i As Integer = 1 To 100
            Try
                ' A connection that opens proves the server is listening; Using closes it before
                ' the constructor returns.
                Using oClient As New TcpClient(vServer(0), Integer.Parse(vServer(1)))
                    Return
                End Using
            Catch ex As SocketException
                ' Only refused connections are retried; any other exception ends the constructor
                ' at once.
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New Exception("The SQL Server stand-in did not start")
    End Sub

    ''' <summary>No ServiceManager database, and no pooled connection to the one before.</summary>
    Public Sub Reset()
        ' Pooled connections are dropped first so none still refers to the database file being
        ' deleted.
        SqlConnection.ClearAllPools()
        ' File.Delete does not throw when the file is absent, so the first Reset on a fresh folder
        ' passes.
        File.Delete(Path.Combine(DataFolder, "ServiceManager.db"))
    End Sub

    Public Function Scalar(ByVal sSql As String) As Object
        Using oConnection As New SqlConnection(ConnectionString)
            oConnection.Open()
            ' ExecuteScalar gives the first column of the first row, or Nothing for statements
            ' such as INSERT and UPDATE, which the tests also send through here.
            Return New SqlCommand(sSql, oConnection).ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pools are cleared and the process is killed and awaited before the folder goes, so no
        ' open handle blocks the recursive delete.
        SqlConnection.ClearAllPools()
        _oServer.Kill()
        _oServer.WaitForExit()
        Directory.Delete(DataFolder, True)
    End Sub
End Class
