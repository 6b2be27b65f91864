' Sends HTTP requests with JSON headers and returns the status code together with the response
' body decoded as UTF-8. SendRequest writes a string body for any method, and SendGetRequest
' builds an escaped query string instead. Both resolve the endpoint against the base URI, read the
' whole reply through ReadStream and wrap it in WebServiceResult. Error statuses come back as
' results rather than exceptions, so callers must check StatusCode; network-level failures still
' throw.
Imports System.IO
Imports System.Net
Imports System.Text
Friend Class WebRequestor

    Public Shared Function SendRequest(ByVal strBaseUri As String, ByVal strEndpoint As String, ByVal strMethod As String, ByVal strBody As String) As WebServiceResult

        ' The endpoint is resolved relative to the base URI, so a base path /v1 with endpoint x
        ' gives /x, while /v1/ gives /v1/x.
        Dim requestUri As New Uri(New Uri(strBaseUri), New Uri(strEndpoint, UriKind.Relative))

        Dim objRequest As HttpWebRequest = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
        objRequest.Method = strMethod
        ' ToString(2) keeps only the major and minor parts of the application version.
        objRequest.UserAgent = "Loyalty app API/" & My.Application.Info.Version.ToString(2)
        objRequest.ContentType = "application/json"
        objRequest.Accept = "application/json"
        objRequest.Headers.Add("Accept-Charset", "utf-8")

        ' Passing False suppresses the byte-order mark, so the body bytes begin directly with the
        ' text; the same encoder later decodes the reply.
        Dim utf8EncNoBom As New UTF8Encoding(False)

        Dim bytRequestBody As Byte() = utf8EncNoBom.GetBytes(strBody)

        ' The body has to be written before GetResponse is called, and disposing the stream
        ' finishes the upload.
        Using stmRequestStream As Stream = objRequest.GetRequestStream
            stmRequestStream.Write(bytRequestBody, 0, bytRequestBody.Length)
        End Using

        Dim bytResponseBody As Byte()
        Dim intStatusCode As Integer

        Try
            Dim objResponse As WebResponse = objRequest.GetResponse
            intStatusCode = DirectCast(objResponse, HttpWebResponse).StatusCode
            Using stmResponseStream As IO.Stream = objResponse.GetResponseStream
                bytResponseBody = ReadStream(stmResponseStream)
            End Using
        Catch ex As WebException
            ' ProtocolError means the server answered with an error status, so its code and body
            ' are read from ex.Response exactly like a normal reply.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                intStatusCode = DirectCast(ex.Response, HttpWebResponse).StatusCode
                Using stmResponseStream As IO.Stream = ex.Response.GetResponseStream()
                    bytResponseBody = ReadStream(stmResponseStream)
                End Using
            Else
                ' Failures with no server reply, such as a timeout or a refused connection, are
                ' rethrown unchanged.
                Throw
            End If
        End Try

        Return New WebServiceResult(intStatusCode, utf8EncNoBom.GetString(bytResponseBody))

    End Function

    Public Shared Function SendGetRequest(ByVal strBaseUri As String, ByVal strEndpoint As String, ByVal dicParameters As Dictionary(Of String, String)) As WebServiceResult

        Dim lstQueryString As New List(Of String)
        Dim requestUri As Uri

        ' When there are no parameters, the URI gets no trailing question mark.
        If dicParameters.Count > 0 Then
            For Each itm In dicParameters
                ' Key and value are both percent-escaped, so key q with value a b becomes q=a%20b.
                lstQueryString.Add(Uri.EscapeDataString(itm.Key) & "=" & Uri.EscapeDataString(itm.Value))
            Next
            ' The query is attached to the relative part before it is resolved against the base.
            requestUri = New Uri(New Uri(strBaseUri), New Uri(strEndpoint & "?" & String.Join("&", lstQueryString.ToArray), UriKind.Relative))
        Else
            requestUri = New Uri(New Uri(strBaseUri), New Uri(strEndpoint, UriKind.Relative))
        End If

        Dim objRequest As HttpWebRequest = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
        objRequest.Method = "GET"
        objRequest.UserAgent = "Loyalty app API/" & My.Application.Info.Version.ToString(2)
        objRequest.ContentType = "application/json"
        objRequest.Accept = "application/json"
        objRequest.Headers.Add("Accept-Charset", "utf-8")

        Dim bytResponseBody As Byte()
        Dim intStatusCode As Integer

        Try
            Dim objResponse As WebResponse = objRequest.GetResponse
            intStatusCode = DirectCast(objResponse, HttpWebResponse).StatusCode
            Using stmResponseStream As IO.Stream = objResponse.GetResponseStream
                bytResponseBody = ReadStream(stmResponseStream)
            End Using
        Catch ex As WebException
            If ex.Status = WebExceptionStatus.ProtocolError Then
                intStatusCode = DirectCast(ex.Response, HttpWebResponse).StatusCode
                Using stmResponseStream As IO.Stream = ex.Response.GetResponseStream()
                    bytResponseBody = ReadStream(stmResponseStream)
                End Using
            Else
                Throw
            End If
        End Try

        ' The reply bytes are decoded as UTF-8 whatever charset the server declares.
        Dim utf8EncNoBom As New UTF8Encoding(False)

        Return New WebServiceResult(intStatusCode, utf8EncNoBom.GetString(bytResponseBody))

    End Function

    ''' <summary>
    ''' Copies the stream into memory chunk by chunk until Read returns 0, which marks the end of
    ''' the stream; the last zero-length Write changes nothing.
    ''' </summary>
    Private Shared Function ReadStream(ByVal sSource As Stream) As Byte()

        ' VB declares the upper bound here, so the buffer holds 256 bytes.
        Dim bytBuffer(255) As Byte
        Dim bytMoved As Int32

        Using memSource As New MemoryStream
            Do
                ' Read may return fewer bytes than asked for, so only bytMoved bytes are written
                ' on each pass.
                bytMoved = sSource.Read(bytBuffer, 0, bytBuffer.Length)
                memSource.Write(bytBuffer, 0, bytMoved)
            Loop While bytMoved <> 0
            Return memSource.ToArray
        End Using

    End Function

    ''' <summary>
    ''' Simple holder of the numeric HTTP status and decoded body, with public writable fields.
    ''' </summary>
    Public Class WebServiceResult
        Public StatusCode As Integer
        Public Result As String

        Public Sub New(ByVal intStatusCode As Integer, ByVal strResult As String)
            StatusCode = intStatusCode
            Result = strResult
        End Sub

    End Class

End Class
