Imports System.IO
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
        m_intPort = FreeLoopbackPort()
        m_strDataFolder = Path.Combine(Path.GetTempPath(), "pcs-sql-" & Guid.NewGuid().ToString("N"))
        m_process = StandInProcess.Start("SqlServer", "--port " & m_intPort & " --data """ & m_strDataFolder & """")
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
