Imports System.Net
Imports System.Net.Sockets

Module modFunctions

    Friend Function GenerateUnique() As String

        Dim abytUnix() As Byte
        Dim abytIP As Byte() = Nothing

        'Generate the timestamp. Eftpos Transaction reference only has room for 2 unique numbers in the first 10 digits.
        abytUnix = BitConverter.GetBytes(CUInt((DateTime.UtcNow() - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds))

        'Generate the machine identifier
        For Each ipInfo As IPAddress In Dns.GetHostEntry(Dns.GetHostName).AddressList
            ' Takes the first IPv4 address that is not loopback, in the order the host entry lists
            ' them.
            If ipInfo.AddressFamily = AddressFamily.InterNetwork And Not IPAddress.IsLoopback(ipInfo) Then
                abytIP = ipInfo.GetAddressBytes()
                Exit For
            End If
        Next

        'Unable to determine a valid IP address
        If abytIP Is Nothing OrElse abytIP.Count <> 4 Then Throw New EftposException("Unable to generate unique ID for transaction. Machine does not have a valid IP address.")

        'Generate transaction ID
        Return String.Format("{0:X2}{1:X2}{2:X2}{3:X2}{4:X2}{5:X2}{6:X2}{7:X2}", abytIP(0), abytIP(1), abytIP(2), abytIP(3), abytUnix(0), abytUnix(1), abytUnix(2), abytUnix(3))

    End Function

End Module
