Imports System.IO
Imports System.Net

''' <summary>
''' The update check. Settings.AutoUpdateBasePath names a folder or web address holding "updates.txt"
''' (or "updates-beta.txt" when Settings.AutoUpdateEnableBeta): its first line is the latest version and its
''' second line the installer's file name, relative to the same place.
''' </summary>
Friend NotInheritable Class AdvancedInstallerUpdate

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The latest version on offer, or 0.0 when it cannot be read. Runs on a timer thread, so it never throws.
    ''' </summary>
    Public Shared Function GetLatestUpdateVersion() As Version
        Try
            Return New Version(ReadUpdateList()(0).Trim())
        Catch ex As Exception
            Return New Version(0, 0)
        End Try
    End Function

    ''' <summary>
    ''' Starts the installer named by the update list and returns; the caller closes the program.
    ''' </summary>
    Public Shared Sub PerformUpdate()
        Dim strInstaller As String = CombinePath(ReadUpdateList()(1).Trim())

        If strInstaller.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
            Dim strLocal As String = Path.Combine(Path.GetTempPath(), Path.GetFileName(New Uri(strInstaller).LocalPath))
            Using wcClient As New WebClient()
                wcClient.DownloadFile(strInstaller, strLocal)
            End Using
            strInstaller = strLocal
        End If

        Process.Start(strInstaller)
    End Sub

    Private Shared Function ReadUpdateList() As String()
        Dim strList As String = CombinePath(If(Settings.AutoUpdateEnableBeta, "updates-beta.txt", "updates.txt"))

        If strList.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
            Using wcClient As New WebClient()
                Return wcClient.DownloadString(strList).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        End If

        Return File.ReadAllLines(strList)
    End Function

    Private Shared Function CombinePath(ByVal strName As String) As String
        Dim strBase As String = Settings.AutoUpdateBasePath
        If strBase.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
            Return strBase.TrimEnd("/"c) & "/" & strName
        End If
        Return Path.Combine(strBase, strName)
    End Function

End Class
