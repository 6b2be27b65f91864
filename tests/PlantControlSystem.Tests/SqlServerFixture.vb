Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.SqlClient

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer, run by dotnet) on a free loopback port with a new data folder,
''' gives connection strings to its databases and stops it. Use it as an xunit class fixture.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Private ReadOnly m_process As Process
    Private ReadOnly m_intPort As Integer
    Private ReadOnly m_strDataFolder As String

    Public Sub New()
        Dim tlFree As New TcpListener(IPAddress.Loopback, 0)
        tlFree.Start()
        m_intPort = CType(tlFree.LocalEndpoint, IPEndPoint).Port
        tlFree.Stop()
        m_strDataFolder = Path.Combine(Path.GetTempPath(), "pcs-sql-" & Guid.NewGuid().ToString("N"))
        ' The stand-in builds to stubs/SqlServer/bin/Debug beside this tests/PlantControlSystem.Tests/bin/Debug.
        Dim strTestFolder As String = Path.GetDirectoryName(GetType(SqlServerFixture).Assembly.Location)
        Dim strServer As String = Path.GetFullPath(Path.Combine(strTestFolder, "..", "..", "..", "..", "stubs", "SqlServer", "bin", "Debug", "SqlServer.dll"))
        Dim psi As New ProcessStartInfo("dotnet", """" & strServer & """ --port " & m_intPort & " --data """ & m_strDataFolder & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        m_process = Process.Start(psi)
        ' The stand-in writes one line once it listens.
        Dim tskLine As Threading.Tasks.Task(Of String) = m_process.StandardOutput.ReadLineAsync()
        If Not tskLine.Wait(30000) OrElse tskLine.Result Is Nothing Then
            Dispose()
            Throw New InvalidOperationException("The SQL Server stand-in did not start: " & strServer)
        End If
    End Sub

    ''' <summary>SQL login to the stand-in; each database name is its own SQLite file, made empty on first use.</summary>
    Public Function ConnectionString(ByVal strDatabase As String) As String
        Return "Data Source=127.0.0.1," & m_intPort & ";Initial Catalog=" & strDatabase & ";User ID=sa;Password=sa"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        If Not m_process.HasExited Then m_process.Kill()
        m_process.WaitForExit(10000)
        If Directory.Exists(m_strDataFolder) Then Directory.Delete(m_strDataFolder, True)
    End Sub

End Class
