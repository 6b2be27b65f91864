' Stands in for Microsoft SQL Server: the process that listens for SqlClient connections.
' Usage: SqlServer --port 14330 --data /tmp/db [--seed NAME=file.sql ...]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    ''' <summary>Folder that holds one SQLite file per database name.</summary>
    Friend DataFolder As String

    ''' <summary>Script run on a database when its file is first made, by database name.</summary>
    Friend Seeds As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Function Main(ByVal args() As String) As Integer
        Dim intPort As Integer = 0
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : intPort = CInt(args(i + 1))
                Case "--data" : DataFolder = Path.GetFullPath(args(i + 1))
                Case "--seed"
                    Dim astrSeed() As String = args(i + 1).Split("="c, 2)
                    Seeds(astrSeed(0)) = Path.GetFullPath(astrSeed(1))
            End Select
        Next
        If intPort = 0 OrElse DataFolder Is Nothing Then
            Console.Error.WriteLine("Usage: SqlServer --port PORT --data FOLDER [--seed NAME=file.sql]")
            Return 2
        End If
        Directory.CreateDirectory(DataFolder)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)

        Dim tlListener As New TcpListener(IPAddress.Loopback, intPort)
        tlListener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & intPort & ", data in " & DataFolder)
        Do
            Dim tcClient As TcpClient = tlListener.AcceptTcpClient()
            tcClient.NoDelay = True
            Dim tsSession As New TdsSession(tcClient)
            Dim thSession As New Thread(AddressOf tsSession.Run)
            thSession.IsBackground = True
            thSession.Start()
        Loop
    End Function

End Module
