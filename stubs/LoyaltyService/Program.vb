' Stands in for the loyalty service that 001_LoyaltyAppApi (LoyaltyApiBase) talks to: an HTTP server
' on 127.0.0.1 speaking the JSON of 001's request and response classes.
'   dotnet LoyaltyService.dll --port 5080 --staff EMAIL,PASSWORD,PIN [--staff ...] [--balance 1000] [--multiplier 10]
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.Json.Nodes

Module Program

    Function Main(args As String()) As Integer
        Dim intPort As Integer = 5080
        Dim lsStore As New LoyaltyStore
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : intPort = Integer.Parse(args(i + 1))
                Case "--staff" : lsStore.AddStaff(args(i + 1))
                Case "--balance" : lsStore.Balance = Decimal.Parse(args(i + 1), CultureInfo.InvariantCulture)
                Case "--multiplier" : lsStore.Multiplier = Decimal.Parse(args(i + 1), CultureInfo.InvariantCulture)
            End Select
        Next

        Dim hlListener As New HttpListener
        hlListener.Prefixes.Add($"http://127.0.0.1:{intPort}/")
        hlListener.Start()
        Console.WriteLine($"Loyalty service listening on http://127.0.0.1:{intPort}/")
        Do
            Dim ctx = hlListener.GetContext()
            Dim strBody As String
            Using srBody As New IO.StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                strBody = srBody.ReadToEnd()
            End Using
            Dim jnRequest As JsonNode = If(strBody.Trim() = "", New JsonObject, JsonNode.Parse(strBody))
            Dim strToken As String = If(ctx.Request.QueryString("authentication_token"), jnRequest("authentication_token")?.GetValue(Of String)())
            Dim strPath = ctx.Request.Url.AbsolutePath.Trim("/"c)
            Dim intStatus As Integer
            Dim jnAnswer As JsonNode
            Try
                intStatus = 200
                jnAnswer = lsStore.Handle(ctx.Request.HttpMethod, strPath, jnRequest, ctx.Request.QueryString, strToken, intStatus)
            Catch ex As ServiceException
                intStatus = ex.Status
                jnAnswer = ex.Body
            Catch ex As Exception
                intStatus = 500
                jnAnswer = New JsonObject From {{"error", ex.Message}, {"status", "500"}}
            End Try
            Dim bytAnswer = New UTF8Encoding(False).GetBytes(jnAnswer.ToJsonString())
            ctx.Response.StatusCode = intStatus
            ctx.Response.ContentType = "application/json; charset=utf-8"
            ctx.Response.ContentLength64 = bytAnswer.Length
            ctx.Response.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
            ctx.Response.Close()
        Loop
    End Function

End Module
