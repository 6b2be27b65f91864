Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts a stand-in of stubs/ (a .NET program run by dotnet) for the tests that need it.
''' </summary>
Public Module StandInProcess

    Public Function FreeLoopbackPort() As Integer
        Dim tlFree As New TcpListener(IPAddress.Loopback, 0)
        tlFree.Start()
        Dim intPort As Integer = CType(tlFree.LocalEndpoint, IPEndPoint).Port
        tlFree.Stop()
        Return intPort
    End Function

    ''' <summary>
    ''' Runs stubs/NAME/bin/Debug/NAME.dll (built beside tests/PlantControlSystem.Tests/bin/Debug) with the
    ''' arguments, and returns once it writes its first line, which it does when it listens.
    ''' </summary>
    Public Function Start(ByVal strName As String, ByVal strArguments As String) As Process
        Dim strTestFolder As String = Path.GetDirectoryName(GetType(StandInProcess).Assembly.Location)
        Dim strDll As String = Path.GetFullPath(Path.Combine(strTestFolder, "..", "..", "..", "..", "stubs", strName, "bin", "Debug", strName & ".dll"))
        Dim pStandIn As Process = Process.Start(New ProcessStartInfo("dotnet", """" & strDll & """ " & strArguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim tskLine As Threading.Tasks.Task(Of String) = pStandIn.StandardOutput.ReadLineAsync()
        If Not tskLine.Wait(30000) OrElse tskLine.Result Is Nothing Then
            If Not pStandIn.HasExited Then pStandIn.Kill()
            Throw New InvalidOperationException("The stand-in did not start: " & strDll)
        End If
        Return pStandIn
    End Function

End Module
