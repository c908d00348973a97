' Stand-in for the servers the program talks to: the exchanges' web APIs (/exchange/), the
' program's own web service (/service/: rates, version and database) and the licence server
' (/licence/). It listens on 127.0.0.1 only, on the port given on the command line.
Public Class StubResponse
    Public Status As Integer = 200
    Public Body As String = ""
    Public ContentType As String = "application/json"

    Public Sub New(status As Integer, body As String, Optional contentType As String = "application/json")
        Me.Status = status
        Me.Body = body
        Me.ContentType = contentType
    End Sub
End Class

Public Class Program
    ''' <summary>Folder of the stub's data files (price table, databases).</summary>
    Public Shared ReadOnly DataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    Public Shared Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 18080)
        Start(port)
        Console.WriteLine("stub server on http://127.0.0.1:" & port & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts answering on 127.0.0.1:port in the background.</summary>
    Public Shared Function Start(port As Integer) As HttpListener
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Task.Run(Sub()
                     While listener.IsListening
                         Dim ctx As HttpListenerContext
                         Try
                             ctx = listener.GetContext()
                         Catch ex As Exception
                             Exit While
                         End Try
                         Task.Run(Sub() Answer(ctx))
                     End While
                 End Sub)
        Return listener
    End Function

    Private Shared Sub Answer(ctx As HttpListenerContext)
        Dim res As StubResponse
        Try
            Dim body As String = ""
            If ctx.Request.HasEntityBody Then
                Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    body = r.ReadToEnd()
                End Using
            End If
            res = Route(ctx.Request.Url.AbsolutePath, ctx.Request.QueryString, body)
        Catch ex As Exception
            res = New StubResponse(500, ex.Message, "text/plain")
        End Try
        Dim bytes = Encoding.UTF8.GetBytes(res.Body)
        ctx.Response.StatusCode = res.Status
        ctx.Response.ContentType = res.ContentType
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>Sends a request to the stand-in that serves its path.</summary>
    Public Shared Function Route(path As String, query As Specialized.NameValueCollection, body As String) As StubResponse
        If path.StartsWith("/exchange/") Then Return ExchangeStub.Answer(path.Substring(10), query, body)
        If path.StartsWith("/service/") Then
            Dim name = path.Substring(9)
            If name.StartsWith("forex") OrElse name.StartsWith("coins") Then Return RatesStub.Answer(name, query)
            Return UpdateStub.Answer(name, query)
        End If
        If path.StartsWith("/licence/") Then Return LicenceStub.Answer(path.Substring(9), query, body)
        Return New StubResponse(404, "not found", "text/plain")
    End Function
End Class
